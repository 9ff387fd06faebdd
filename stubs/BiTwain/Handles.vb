' Part of the stand-in for the vendor's TWAIN control (see AxBiTwain.vb): the one table of
' handles that the control hands out, and the argument classes of its events.

''' <summary>
''' Capability snapshots, scan areas and scanned images, each kept under a positive Integer
''' handle until ReleaseData frees it.
''' </summary>
Friend Module HandleTable
    Private m_Objects As New Dictionary(Of Integer, Object)
    Private m_iLastHandle As Integer

    Friend Function NewHandle(ByVal obj As Object) As Integer
        m_iLastHandle = m_iLastHandle + 1
        m_Objects(m_iLastHandle) = obj
        Return m_iLastHandle
    End Function

    Friend Function GetObject(ByVal hData As Integer) As Object
        Dim obj As Object = Nothing
        m_Objects.TryGetValue(hData, obj)
        Return obj
    End Function

    Friend Function Release(ByVal hData As Integer) As Boolean
        Return m_Objects.Remove(hData)
    End Function
End Module

Public Class _DBiTwainEvents_DoneEvent
    Public hDibOutput As Integer

    Public Sub New(ByVal hDibOutput As Integer)
        Me.hDibOutput = hDibOutput
    End Sub
End Class

Public Class _DBiTwainEvents_BatchPageDoneEvent
    Public hDibOutput As Integer

    Public Sub New(ByVal hDibOutput As Integer)
        Me.hDibOutput = hDibOutput
    End Sub
End Class

Public Class _DBiTwainEvents_TwErrorEvent
    Public errorStr As String

    Public Sub New(ByVal errorStr As String)
        Me.errorStr = errorStr
    End Sub
End Class
