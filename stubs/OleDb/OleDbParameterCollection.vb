' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which is not available under Mono.
' Holds the values added to an OleDbCommand in order; as in OLE DB, their names are not used.
Namespace Global.System.Data.OleDb
    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New Collections.Generic.List(Of Object)()

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class
End Namespace
