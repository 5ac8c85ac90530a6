''' <summary>
''' Bemerkung
''' </summary>
Public Class cNotice

#Region "Declarations: Properties: Set/Get"

    ''' <summary>
    ''' Vom diesem Element wurde die Notice geschrieben
    ''' </summary>
    Private _NoticeSource As cInputData.enElementTyp
    Public ReadOnly Property NoticeSource() As cInputData.enElementTyp
        Get
            Return _NoticeSource
        End Get
    End Property

    Public Enum enNoticeType
        Notice
        Warning
        Info
    End Enum

    Private _NoticeType As enNoticeType
    Public ReadOnly Property NoticeType() As enNoticeType
        Get
            Return _NoticeType
        End Get
    End Property

    ''' <summary>
    ''' The constructor always overwrites this default, so Message holds exactly what the caller
    ''' passed, Nothing included.
    ''' </summary>
    Private _Message As String = ""
    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

    Private _NoticeTypeText As String
    Public ReadOnly Property NoticeTypeText() As String
        Get
            Return _NoticeTypeText
        End Get

    End Property

#End Region

    ''' <summary>
    ''' Übersetzung enNoticeType
    ''' </summary>
    Public Shared Function GetUebersetzung_enNoticeType(noticeType As String) As String

        ' Matches on the enum member's name as text, so each Case string must equal an
        ' enNoticeType name exactly; renaming a member makes its label fall through untranslated.
        Select Case noticeType
            Case "Notice"
                noticeType = My.Resources.cCalculationBase_Notice
            Case "Warning"
                noticeType = My.Resources.cCalculationBase_Warning
            Case "Info"
                noticeType = My.Resources.cCalculationBase_Info
            ' Any unrecognised text is returned unchanged rather than rejected.
            Case Else
                noticeType = noticeType
        End Select

        Return noticeType
    End Function

    ''' <summary>
    ''' All state is set only here and exposed through read-only properties, so a notice cannot
    ''' change after construction.
    ''' </summary>
    Public Sub New(noticeSource As cInputData.enElementTyp,
                   noticeType As enNoticeType,
                   noticeMessage As String)

        _NoticeSource = noticeSource
        _NoticeType = noticeType
        _Message = noticeMessage

        ' The label is resolved once, so it keeps the resource language in effect when the notice
        ' was created.
        _NoticeTypeText = GetUebersetzung_enNoticeType(_NoticeType.ToString)


    End Sub

End Class
