Imports System.Data.OleDb
Imports TPA3.cInputData

''' <summary>
''' Chooses the saved queries of tpa3.mdb that select anchors and reinforcement for the current
''' position (frmMain.DataBox.LocalPosition), the active load group (cCalculation.AktiveLastfallGruppe)
''' and the search run (cCalculation.SearchRunIndex), and sets their parameters.
''' </summary>
Public Class cSQL

    ''' <summary>
    ''' True asks for the second, relaxed search (no minimum thickness), as SearchRunIndex = 1 does.
    ''' </summary>
    Public Property FirstSearchIsEmpty As Boolean = False

    ''' <summary>
    ''' Sets both commands to their saved queries, or to "" (no search) for a type without one or a
    ''' load group without anchor loads. The details query is chosen by anchor family (the enum
    ''' name up to the first "_"), for HD anchors by type; both share one selection, so they return
    ''' the same anchors in the same order.
    ''' </summary>
    Public Sub GetQuery(cmdAnkerdetails As OleDbCommand, cmdBewehrung As OleDbCommand)
        Dim inputs As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim results As cResults = frmMain.DataBox.LocalPosition.Results
        Dim abfrage As String = inputs.Ankertyp.ToString.Split("_"c)(0)

        cmdAnkerdetails.Parameters.Clear()
        cmdBewehrung.Parameters.Clear()
        cmdAnkerdetails.CommandText = ""
        cmdBewehrung.CommandText = ""
        Select Case abfrage
            Case "LANLADEX", "Obvotra", "Hulsen"
            Case "HD"
                abfrage = inputs.Ankertyp.ToString
            Case Else
                Exit Sub
        End Select
        Dim werk As Boolean = (cCalculation.AktiveLastfallGruppe = enLastfallGruppe.Fertigteilwerk)
        Dim lasten As List(Of Single) = If(werk, results.AnkerLasten_Werk, results.AnkerLasten_Baustelle)
        ' No anchor loads (an anchor count the element's calculation does not handle): no search.
        If lasten.Count = 0 Then Exit Sub
        cmdAnkerdetails.CommandText = abfrage & "_Ankerdetails"
        cmdBewehrung.CommandText = "Bewehrung"

        ' Pull direction: 0 = axial and oblique up to 30°, 1 = up to 45°, 2 = transverse (tilting up).
        Dim winkel As Single = Math.Max(inputs.Seilneigungswinkel, results.Seilneigungswinkel)
        Dim zugrichtung As Integer = If(inputs.AnkerVerwendung = enAnkerVerwendung.Aufstellanker OrElse winkel > 45, 2, If(winkel > 30, 1, 0))

        ' Jet binds by position: this is the order in which the saved queries first use them.
        For Each cmd As OleDbCommand In {cmdAnkerdetails, cmdBewehrung}
            cmd.Parameters.Add("@ankertyp", OleDbType.VarWChar).Value = inputs.Ankertyp.ToString
            cmd.Parameters.Add("@betonklasse", OleDbType.Integer).Value = If(werk, inputs.Betonklasse_Werk, inputs.Betonklasse_Baustelle)
            cmd.Parameters.Add("@zugrichtung", OleDbType.Integer).Value = zugrichtung
            cmd.Parameters.Add("@ankerlast", OleDbType.Double).Value = lasten.Max()
            cmd.Parameters.Add("@suchlauf", OleDbType.Integer).Value = If(cCalculation.SearchRunIndex = 1 OrElse FirstSearchIsEmpty, 1, 0)
            ' Geometry is in cm, the tables in mm.
            cmd.Parameters.Add("@bauteildicke", OleDbType.Double).Value = GetBauteilDicke(inputs) * 10
        Next
    End Sub

    ''' <summary>
    ''' The thickness the anchor sits in, in cm, taken as CheckAnchorLength takes it, except that a
    ''' wall gives its thickness rather than the height its anchors reach into.
    ''' </summary>
    Private Function GetBauteilDicke(inputs As cInputData) As Single
        With inputs
            Dim rund As Boolean = (.ElementTyp = enElementTyp.SchachtKasten_Rund)
            Select Case .ElementTyp
                Case enElementTyp.Wand_Sandwich
                    Return .Geom_WandSandwich.WandSchichten(0).BauteilDicke
                Case enElementTyp.Balken_Binder
                    Return Math.Min(.Geom_BalkenBinder.BinderHoeheEnde, .Geom_BalkenBinder.BinderHoeheStart)
                Case enElementTyp.Rohr
                    Return (.Geom_Rohr.DurchmesserAussen - .Geom_Rohr.DurchmesserInnen) / 2
                Case enElementTyp.Stuetze
                    If .AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then Return Math.Max(.Geom_Stuetze.BauteilBreite, .Geom_Stuetze.BauteilLaenge)
                Case enElementTyp.SchachtKasten_Rund, enElementTyp.SchachtKasten_Rechteckig
                    Select Case .AnkerAnordnungsPrinzip
                        Case enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen, enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                            Return If(rund, .Geom_SchachtRund.DeckelDicke, .Geom_SchachtRechteckig.DeckelDicke)
                        Case enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            Return If(rund, (.Geom_SchachtRund.DurchmesserAussen - .Geom_SchachtRund.DurchmesserInnen) / 2, .Geom_SchachtRechteckig.WandDicke)
                    End Select
            End Select
            Return .GetCurrentGeometry().BauteilDicke
        End With
    End Function

End Class
