''' <summary>
''' das Interfaces Geometry_BauteilBasics sind die Einstellstellen für die gui,
'''  in cBauteil muss dann die Funktionalität programmiert werden!
''' </summary>
''' <remarks></remarks>
Public Interface IGeometryBasics
    Property BauteilLaenge() As Single
    Property BauteilBreite() As Single
    Property BauteilDicke() As Single
    ''' <summary>
    ''' Settable as a whole, so callers may replace the list instead of editing it.
    ''' </summary>
    Property Aussparungen() As cOpeningsList


End Interface
