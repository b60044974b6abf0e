''' <summary>
''' One real-time value: the key a cell subscribes with (token, exchange, type and field), its latest
''' value and the Excel topic that shows it (-1 while no cell has asked for it).
''' </summary>
Public Class BELDAVEXData

    Private m_Key As String
    Private m_Value As Object
    Public TopicID As Integer

    Public Sub New(ByVal p_Key As String, ByVal p_Value As Object, ByVal p_TopicID As Integer)
        m_Key = p_Key
        m_Value = p_Value
        TopicID = p_TopicID
    End Sub

    Public ReadOnly Property Value() As Object
        Get
            Return m_Value
        End Get
    End Property

    Public Sub Update(ByVal p_Value As String)
        m_Value = p_Value
    End Sub

End Class
