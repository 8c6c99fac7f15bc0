' Stand-in for the OPC DA server that Form1 connects to, a server that commands I/O devices and can't
' be had here. Its address space lives in this process: it is loaded from a plain item file, the
' OPCServerItems.txt built beside the program or the file that the environment setting
' OPC_STANDIN_ITEMS names, once a file, so that its values live while the program runs.
Namespace ICPDAS.OPC.NET

    Friend Class StandInServer
        Private Const REGDB_E_CLASSNOTREG As Integer = &H80040154
        Private Shared ReadOnly Loaded As New Dictionary(Of String, StandInServer)

        Public ReadOnly Name As String
        Public ReadOnly Items As New Dictionary(Of String, StandInItem)

        ' Answers as a server that is not registered when no item file names this server.
        Public Shared Function Open(ByVal serverName As String) As StandInServer
            Dim path As String = Environment.GetEnvironmentVariable("OPC_STANDIN_ITEMS")
            If String.IsNullOrEmpty(path) Then path = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OPCServerItems.txt")
            path = IO.Path.GetFullPath(path)
            Dim server As StandInServer = Nothing
            If Not Loaded.TryGetValue(path, server) AndAlso IO.File.Exists(path) Then
                server = New StandInServer(IO.File.ReadAllLines(path))
                Loaded(path) = server
            End If
            If server Is Nothing OrElse server.Name <> serverName Then
                Throw New Runtime.InteropServices.COMException("OPC server " & serverName & " is not registered", REGDB_E_CLASSNOTREG)
            End If
            Return server
        End Function

        ' Lines starting with # are comments; the first other line is the server's name, each next
        ' one an item: ID, type, initial value, RO or RW.
        Private Sub New(ByVal lines As String())
            For Each line As String In lines
                line = line.Trim()
                If line = "" OrElse line.StartsWith("#") Then Continue For
                If Name Is Nothing Then
                    Name = line
                Else
                    Dim item As New StandInItem(line.Split(","c))
                    Items.Add(item.ID, item)
                End If
            Next
        End Sub
    End Class

    Friend Class StandInItem
        Private Const OPC_QUALITY_GOOD As Short = &HC0
        Private Shared ReadOnly TypeNames As New Dictionary(Of String, Type) From {
            {"Integer", GetType(Integer)}, {"Double", GetType(Double)}, {"Boolean", GetType(Boolean)}, {"String", GetType(String)}}

        Public ReadOnly ID As String
        Public ReadOnly ValueType As Type
        Public ReadOnly Writable As Boolean
        Public Value As Object
        Public Quality As Short = OPC_QUALITY_GOOD
        Public TimeStamp As Long = DateTime.Now.ToFileTime()

        Public Sub New(ByVal fields As String())
            ID = fields(0).Trim()
            ValueType = TypeNames(fields(1).Trim())
            Value = Convert.ChangeType(fields(2).Trim(), ValueType, Globalization.CultureInfo.InvariantCulture)
            Writable = fields(3).Trim() = "RW"
        End Sub

        ' Stores the value in the item's type with a new timestamp, or answers why it can't.
        Public Function Write(ByVal newValue As Object) As Integer
            If Not Writable Then Return HRESULTS.OPC_E_BADRIGHTS
            Try
                Value = Convert.ChangeType(newValue, ValueType, Globalization.CultureInfo.InvariantCulture)
            Catch ex As SystemException
                Return HRESULTS.OPC_E_BADTYPE
            End Try
            Quality = OPC_QUALITY_GOOD
            TimeStamp = DateTime.Now.ToFileTime()
            Return HRESULTS.S_OK
        End Function
    End Class

End Namespace
