' Defines helper types for Form1: a comparer that orders ListView groups by their header text in a
' chosen direction, a delegate signature taking hostname, status and message strings, and a plain
' holder for a hostname, status and worker number.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Class ListViewGroupSorter
        Implements IComparer

        Private order As SortOrder

        Public Sub New(ByVal theOrder As SortOrder)
            order = theOrder
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer
            result = String.Compare(CType(x, ListViewGroup).Header, CType(y, ListViewGroup).Header)

            ' Negating the header comparison reverses the order, so any SortOrder other than
            ' Ascending, including None, sorts descending.
            If order = SortOrder.Ascending Then
                Return result
            Else
                Return -result
            End If
        End Function
    End Class

#Region "Delegate"

    Private Delegate Sub receiveitem(ByVal HostnameStr As String, ByVal StatusStr As String, ByVal MsgStr As String)

#End Region

End Class

Public Class ArgumentType
    Public _Hostname As String
    Public _Status As String
    Public _WorkerNum As Integer
End Class
