Imports SellaVia.Update.WpfDialog
Imports SellaVia.cAppIni
Imports SellaVia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
  Inherits System.Windows.Forms.Form


  'Hauptsplitcontainer links/rechts der den Projexplorer aufnimmt und das Fenster-Splitterpanel

End Class
