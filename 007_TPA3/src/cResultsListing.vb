''' <summary>
''' Builds two parts lists as tables in dsListing: one with articles merged by Artikelbezeichnung,
''' and one with a row per position. Both walk the component tree from
''' frmMain.DataBox.RootComponent.
''' </summary>
Public Class cResultsListing

    Private _dsListing As New DataSet
    ReadOnly Property dsListing As DataSet
        Get
            Return _dsListing
        End Get
    End Property

    Sub New()
        SetTables()
    End Sub

    ''' <summary>
    ''' Each table is cleared before it is refilled. CheckArtikel adds to existing counts, so
    ''' without the clear every Update would add the same quantities again.
    ''' </summary>
    Sub Update()

        'Artikelliste
        '-Anzahl der ausgewählten Lasten durchgehend
        '-Zählen der doppelten Artikel durch die Anzahl der Anker und Lasten
        '-Ankertyp entspricht dem Ankersystem

        _dsListing.Tables("Stueckliste_Artikel").Clear()

        Update_Stueckliste_Artikel()


        'Positionsliste
        '-Anzahl der ausgewählten Lasten durchgehend
        '-Ankertyp, Ankersystem und Bestell-Nr bereits ausgewählt

        _dsListing.Tables("Stueckliste_Positionen").Clear()

        Update_Stueckliste_Positionen()


    End Sub


    ''' <summary>
    ''' Removes the rows of all tables, while the columns from SetTables stay.
    ''' </summary>
    Sub Clear()
        _dsListing.Clear()
    End Sub


    ''' <summary>
    ''' Column names are used as string keys in CheckArtikel and CheckPositionen and must match.
    ''' Lastgruppe_t is Double but SelAnchorDetails.Lastgruppe is a String, so the value is
    ''' converted on assignment and a non-numeric string makes it throw.
    ''' </summary>
    Private Sub SetTables()

        Dim strType As Type = Type.GetType("System.String")
        Dim intType As Type = Type.GetType("System.Int32")
        Dim doubleType As Type = Type.GetType("System.Double")

        'Artikelliste
        '-Anzahl der ausgewählten Lasten durchgehend
        '-Zählen der doppelten Artikel durch die Anzahl der Anker und Lasten
        '-Ankertyp entspricht dem Ankersystem

        Dim ArtikeltTable As New DataTable("Stueckliste_Artikel")

        With ArtikeltTable
            .Columns.Add("Ankersystem", strType)            ' Ankersystem = Ankertyp
            .Columns.Add("Artikelbezeichnung", strType)
            .Columns.Add("Lastgruppe_t", doubleType)
            .Columns.Add("MatAusfuehrung", strType)
            .Columns.Add("Bestell-Nr", strType)
            .Columns.Add("Stueckzahl", intType)
        End With

        ' Add the table to the dataset
        _dsListing.Tables.Add(ArtikeltTable)

        'Positionsliste
        '-Anzahl der ausgewählten Lasten durchgehend
        '-Ankertyp, Ankersystem und Bestell-Nr bereits ausgewählt

        Dim PositionsTable As New DataTable("Stueckliste_Positionen")

        With PositionsTable
            .Columns.Add("PositionsName", strType)
            .Columns.Add("Ankersystem", strType)
            .Columns.Add("Artikelbezeichnung", strType)
            .Columns.Add("Lastgruppe_t", doubleType)
            .Columns.Add("MatAusfuehrung", strType)
            .Columns.Add("Bestell-Nr", strType)
            .Columns.Add("Stueckzahl", intType)
        End With

        ' Add the table to the dataset
        _dsListing.Tables.Add(PositionsTable)

    End Sub

    Private Sub Update_Stueckliste_Artikel()
        Dim c As cDataComponent = frmMain.DataBox.RootComponent

        CheckArtikel(c)
    End Sub

    ''' <summary>
    ''' Rows are matched only on Artikelbezeichnung, with case-sensitive Equals. The first position
    ''' with an article sets the system, order number, load group and finish for that row. Quantity
    ''' is Anzahl times AnkerAnzahl: 3 × 4 = 12, and a second position with 2 × 4 raises the row to
    ''' 20.
    ''' </summary>
    Private Sub CheckArtikel(ByRef c As cDataComponent)

        'Stückliste anhand der Artikelbezeichnung durchlaufen
        'Artikel in der Liste Stueckliste_Artikel kontrollieren
        'Bei Änderung der Anzahl der Anker, Anzahl der Lasten oder bei Anker- und Lastkombination, entsprechende Zellen aktualisieren
        Dim foundArtikel As Boolean = False

        ' Positions of a component come before those of its child components, so rows follow a
        ' depth-first order.
        For Each pos As cDataElement In c.PositionsList

            foundArtikel = False
            With _dsListing.Tables("Stueckliste_Artikel")
                For Each row As DataRow In .Rows
                    If row("Artikelbezeichnung").ToString.Equals(pos.Results.SelAnchorDetails.Artikelbezeichnung) Then
                        row("Stueckzahl") += pos.InputData.Allgemein.Anzahl * pos.InputData.AnkerAnzahl

                        foundArtikel = True
                        Exit For
                    End If
                Next
            End With


            If Not foundArtikel Then

                ' Neue Datenzeile für die Listenansicht erstellen 
                Dim row As DataRow = _dsListing.Tables("Stueckliste_Artikel").NewRow()

                'Ankertyp ins Benutzer übersetzen und als AnkerSystem einsetzen
                Dim ankerSystem As String = pos.InputData.Ankertyp.ToString

                ' The part of the enum name before the first "_" is translated, then a space and
                ' the translation of the full name follow. A name without "_" is passed whole to
                ' both functions.
                ankerSystem = cDataBox.GetUebersetzung_Ankertyp(ankerSystem.Split("_"c)(0)) & " " & cDataBox.GetUebersetzung_enAnkertyp(ankerSystem)

                row("Ankersystem") = ankerSystem
                row("Artikelbezeichnung") = pos.Results.SelAnchorDetails.Artikelbezeichnung
                row("Bestell-Nr") = pos.Results.SelAnchorDetails.BestellNr
                row("Lastgruppe_t") = pos.Results.SelAnchorDetails.Lastgruppe
                row("Stueckzahl") = pos.InputData.Allgemein.Anzahl * pos.InputData.AnkerAnzahl

                ' MatAusfuehrung ins Englische uebersetzen und zuweisen
                row("MatAusfuehrung") = cDataBox.GetUebersetzung_enMatausfuehrung(pos.InputData.MatAusfuehrung.ToString)


                _dsListing.Tables("Stueckliste_Artikel").Rows.Add(row)
            End If
        Next

        'Rekursiver Stuecklistendurchlauf
        For Each strct As cDataComponent In c.ComponentsList
            CheckArtikel(strct)
        Next

    End Sub

    Private Sub Update_Stueckliste_Positionen()

        Dim c As cDataComponent = frmMain.DataBox.RootComponent

        'Positionsliste wird hinzugefügt...

        CheckPositionen(c)

    End Sub

    ''' <summary>
    ''' Nothing is merged here. Every position gets its own row, with the same quantity formula as
    ''' the article list.
    ''' </summary>
    Private Sub CheckPositionen(ByRef c As cDataComponent)

        'Positionen werden hinzugefügt...

        For Each pos As cDataElement In c.PositionsList

            ' Neue Datenzeile für die Listenansicht erstellen 
            Dim row As DataRow = _dsListing.Tables("Stueckliste_Positionen").NewRow()

            row("PositionsName") = pos.InputData.Allgemein.Name             ' = BasicPositionData.Name

            'Ankertyp ins Benutzer übersetzen und als AnkerSystem einsetzen
            Dim ankerSystem As String = pos.InputData.Ankertyp.ToString

            ankerSystem = cDataBox.GetUebersetzung_Ankertyp(ankerSystem.Split("_"c)(0)) & " " & cDataBox.GetUebersetzung_enAnkertyp(ankerSystem)

            row("Ankersystem") = ankerSystem
            row("Artikelbezeichnung") = pos.Results.SelAnchorDetails.Artikelbezeichnung
            row("Bestell-Nr") = pos.Results.SelAnchorDetails.BestellNr
            row("Lastgruppe_t") = pos.Results.SelAnchorDetails.Lastgruppe
            row("Stueckzahl") = pos.InputData.Allgemein.Anzahl * pos.InputData.AnkerAnzahl

            ' MatAusfuehrung ins Englische uebersetzen und zuweisen
            row("MatAusfuehrung") = cDataBox.GetUebersetzung_enMatausfuehrung(pos.InputData.MatAusfuehrung.ToString)

            _dsListing.Tables("Stueckliste_Positionen").Rows.Add(row)
        Next

        'Rekursiver Stuecklistendurchlauf
        For Each strct As cDataComponent In c.ComponentsList
            CheckPositionen(strct)
        Next

    End Sub

End Class
