' Builds a toolbar of six image buttons that pass project-explorer actions on to an attached
' cDataBox. The constructor creates and adds the buttons in display order, then loads their
' tooltips from resources. One click handler picks the DataBox call by the sender's Name. Delete
' is wrapped in DeleteStarted and DeleteCompleted events. Paste starts disabled and is enabled
' only when the DataBox raises EnablePasteButton.
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports System.ComponentModel.Design

Public Class ProjExplToolStripBasic
    Inherits ToolStrip

#Region "Members"

    ''' <summary>
    ''' Declared WithEvents, so setting DataBox moves the EnablePasteButton handler to the new
    ''' instance.
    ''' </summary>
    Private WithEvents _DataBox As cDataBox

    Public Property DataBox As cDataBox
        Set(value As cDataBox)
            _DataBox = value
        End Set

        Get
            Return _DataBox
        End Get
    End Property

    Public WithEvents tsBtnNewComponent As New System.Windows.Forms.ToolStripButton
    Public WithEvents tsBtnNewPosition As New System.Windows.Forms.ToolStripButton
    Public WithEvents tsBtnRename As New System.Windows.Forms.ToolStripButton
    Public WithEvents tsBtnDelete As New System.Windows.Forms.ToolStripButton
    Public WithEvents tsBtnCopy As New System.Windows.Forms.ToolStripButton
    Public WithEvents tsBtnPaste As New System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Silver is the transparent color for the copy, paste and delete icons, and Magenta for the
    ''' new-position icon. The new-component and rename icons keep the default.
    ''' </summary>
    Dim MyTransparentColor1 As Color = Color.Silver
    Dim MyTransparentColor2 As Color = Color.Magenta


#End Region ' Members

#Region "Events"
    Public Event InvalidateInputArea()
    Public Event DeleteStarted()
    Public Event DeleteCompleted()


#End Region ' Events

#Region "ctor"
    Public Sub New()
        MyBase.New()

        tsBtnNewComponent.Name = "tsBtnNewComponent"
        tsBtnNewComponent.Image = My.Resources.tpa3NewComponentHS
        ' The order of the Items.Add calls sets the button order on the strip, not the order of
        ' the field declarations.
        Me.Items.Add(tsBtnNewComponent)

        tsBtnNewPosition.Name = "tsBtnNewPosition"
        tsBtnNewPosition.Image = My.Resources.tpa3NewPositionHS
        tsBtnNewPosition.ImageTransparentColor = MyTransparentColor2
        Me.Items.Add(tsBtnNewPosition)

        tsBtnRename.Name = "tsBtnRename"
        tsBtnRename.Image = My.Resources.tpa3RenameHS
        Me.Items.Add(tsBtnRename)

        tsBtnCopy.Name = "tsBtnCopy"
        tsBtnCopy.Image = My.Resources.CopyHS
        tsBtnCopy.ImageTransparentColor = MyTransparentColor1
        Me.Items.Add(tsBtnCopy)

        tsBtnPaste.Name = "tsBtnPaste"
        tsBtnPaste.Image = My.Resources.PasteHS
        tsBtnPaste.ImageTransparentColor = MyTransparentColor1
        ' Paste stays disabled until the DataBox raises EnablePasteButton. Nothing here disables
        ' it again.
        tsBtnPaste.Enabled = False
        Me.Items.Add(tsBtnPaste)

        tsBtnDelete.Name = "tsBtnDelete"
        tsBtnDelete.Image = My.Resources.DeleteHS
        tsBtnDelete.ImageTransparentColor = MyTransparentColor1
        Me.Items.Add(tsBtnDelete)

        SetAppStrings()

    End Sub

#End Region ' ctor

#Region "Methods"

    ''' <summary>
    ''' Dispatch compares the sender's Name with the Names set in the constructor, so each Name must
    ''' stay unique. DataBox must be set before any click, or the call fails on Nothing.
    ''' </summary>
    Public Sub ToolStrip_Click(sender As Object, e As EventArgs) _
    Handles tsBtnCopy.Click,
            tsBtnDelete.Click,
            tsBtnNewComponent.Click,
            tsBtnNewPosition.Click,
            tsBtnPaste.Click,
            tsBtnRename.Click

        If TypeOf sender Is System.Windows.Forms.ToolStripButton Then
            Select Case DirectCast(sender, ToolStripButton).Name
                Case tsBtnNewComponent.Name
                    DataBox.AddNewComponent()

                Case tsBtnNewPosition.Name
                    DataBox.AddNewPosition()

                Case tsBtnRename.Name
                    RaiseEvent DeleteStarted()
                    DataBox.Rename()

                Case tsBtnDelete.Name
                    ' If Delete throws, DeleteCompleted is not raised, so listeners see a start
                    ' without an end.
                    RaiseEvent DeleteStarted()
                    DataBox.Delete()
                    RaiseEvent DeleteCompleted()

                Case tsBtnCopy.Name
                    DataBox.Copy()

                Case tsBtnPaste.Name
                    DataBox.Paste()

                Case Else

            End Select

        End If
    End Sub

    Private Sub DataBox_EnablePasteButton() Handles _DataBox.EnablePasteButton

        ' The check skips the assignment when Paste is already enabled, so repeated signals leave
        ' the button unchanged.
        If Not tsBtnPaste.Enabled Then
            tsBtnPaste.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Reads each tooltip from resources on every call. The constructor calls it once, after all
    ''' buttons exist.
    ''' </summary>
    Sub SetAppStrings()

        tsBtnNewComponent.ToolTipText = My.Resources.ProjExplToolStrip_ttNewComponent
        tsBtnNewPosition.ToolTipText = My.Resources.ProjExplToolStrip_ttNewPosition
        tsBtnRename.ToolTipText = My.Resources.ProjExplToolStrip_ttRename
        tsBtnCopy.ToolTipText = My.Resources.ProjExplToolStrip_ttCopy
        tsBtnPaste.ToolTipText = My.Resources.ProjExplToolStrip_ttPaste
        tsBtnDelete.ToolTipText = My.Resources.ProjExplToolStrip_ttDelete

    End Sub ' SetAppStrings()

#End Region ' Methods

End Class
