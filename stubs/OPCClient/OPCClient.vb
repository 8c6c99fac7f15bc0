' Replacement for the OPC DA client library that Form1.vb imports, which can't be had here: only the
' members that Form1 calls, doing their work on the OPC server stand-in (OPCServerStandIn.vb).
Namespace ICPDAS.OPC

    Public Class HRESULTS
        Public Const S_OK As Integer = 0
        Public Const OPC_E_BADTYPE As Integer = &HC0040004
        Public Const OPC_E_BADRIGHTS As Integer = &HC0040006

        Public Shared Function Succeeded(ByVal hr As Integer) As Boolean
            Return hr >= 0
        End Function
    End Class

End Namespace

Namespace ICPDAS.OPCDA

    Public Enum OPCDATASOURCE
        OPC_DS_CACHE = 1
    End Enum

    Public Structure SERVERSTATUS
        Public ftCurrentTime As Long
    End Structure

    Public Class OPCItemDef
        Public TagID As String
        Public HandleClient As Integer
    End Class

    ' An item's state as a read or a data change reports it; TimeStamp is a FILETIME.
    Public Class ICPDAS_OPCTagState
        Public HandleClient As Integer
        Public DataValue As Object
        Public Quality As Short
        Public TimeStamp As Long
        Public [Error] As Integer
    End Class

End Namespace

Namespace ICPDAS.OPC.NET

    Public Class ICPDAS_OPCServer
        Friend Space As StandInServer

        Public Sub Connect(ByVal serverName As String)
            Space = StandInServer.Open(serverName)
        End Sub

        Public Sub GetServerStatus(ByRef status As SERVERSTATUS)
            status.ftCurrentTime = DateTime.Now.ToFileTime()
        End Sub

        Public Sub Disconnect()
            Space = Nothing
        End Sub
    End Class

    ' Browses the server's address space into a tree: one node a branch and one an item, whose Tag
    ' holds its full item ID.
    Public Class ServerTreeBrowser
        Public Root As TreeNode()
        Private ReadOnly Server As ICPDAS_OPCServer

        Public Sub New(ByVal server As ICPDAS_OPCServer)
            Me.Server = server
        End Sub

        Public Sub CreateTreeNode()
            Dim top As New TreeNode()
            For Each itemId As String In Server.Space.Items.Keys
                Dim node As TreeNode = top
                For Each part As String In itemId.Split("."c)
                    If Not node.Nodes.ContainsKey(part) Then node.Nodes.Add(part, part)
                    node = node.Nodes(part)
                Next
                node.Tag = itemId
            Next
            Root = New TreeNode(top.Nodes.Count - 1) {}
            top.Nodes.CopyTo(Root, 0)
            top.Nodes.Clear()
        End Sub

        Public Function TagorBranch(ByVal node As TreeNode) As Boolean
            Return node.Tag IsNot Nothing
        End Function

        Public Function TagName(ByVal node As TreeNode) As String
            Return CStr(node.Tag)
        End Function
    End Class

    Public Class TagDef
        Public ReadOnly OpcIDef As OPCItemDef
        Friend ReadOnly Item As StandInItem
        Friend Reported As ICPDAS_OPCTagState

        Friend Sub New(ByVal item As StandInItem, ByVal handle As Integer)
            Me.Item = item
            OpcIDef = New OPCItemDef With {.TagID = item.ID, .HandleClient = handle}
        End Sub

        Friend Function State() As ICPDAS_OPCTagState
            Return New ICPDAS_OPCTagState With {.HandleClient = OpcIDef.HandleClient, .DataValue = Item.Value,
                .Quality = Item.Quality, .TimeStamp = Item.TimeStamp, .Error = HRESULTS.S_OK}
        End Function
    End Class

    ' What both kinds of group share: the server's items added to it, each under its own client handle.
    Public MustInherit Class TagGroup
        Protected ReadOnly Server As ICPDAS_OPCServer
        Protected ReadOnly Tags As New List(Of TagDef)

        Protected Sub New(ByVal server As ICPDAS_OPCServer)
            Me.Server = server
        End Sub

        Public Function Tag(ByVal tagId As String) As TagDef
            Return Tags.Find(Function(t) t.OpcIDef.TagID = tagId)
        End Function

        ' An ID the server does not have adds nothing.
        Public Sub AddTag(ByVal tagId As String)
            Dim item As StandInItem = Nothing
            If Server.Space.Items.TryGetValue(tagId, item) Then Tags.Add(New TagDef(item, Tags.Count + 1))
        End Sub

        ' The quality's bits 7 and 6.
        Public Function GetQualityString(ByVal quality As Short) As String
            Select Case quality And &HC0
                Case &HC0 : Return "Good"
                Case &H40 : Return "Uncertain"
                Case Else : Return "Bad"
            End Select
        End Function

        Public Overridable Sub Dispose()
            Tags.Clear()
        End Sub
    End Class

    Public Class GroupIO_Synchronous
        Inherits TagGroup

        ' The stand-in's values are always current, so the update rate changes nothing.
        Public Sub New(ByVal server As ICPDAS_OPCServer, ByVal updateRate As Integer)
            MyBase.New(server)
        End Sub

        ' Cache and device are one to the stand-in.
        Public Function Read(ByVal source As OPCDATASOURCE, ByVal tag As TagDef, ByRef state As ICPDAS_OPCTagState) As Integer
            state = tag.State()
            Return HRESULTS.S_OK
        End Function

        Public Function Write(ByVal tag As TagDef, ByVal value As Object) As Integer
            Return tag.Item.Write(value)
        End Function
    End Class

    Public Delegate Sub DataChangeEventHandler(ByVal sender As Object, ByVal e As DataChangeEventArgs)

    Public Class DataChangeEventArgs
        Inherits EventArgs
        Public sts As ICPDAS_OPCTagState()
    End Class

    ' Calls its handler on a timer with each item whose value, quality or timestamp changed since it
    ' was last reported; an item just added counts as changed.
    Public Class RefreshGroup
        Inherits TagGroup
        Public Event DataChange As DataChangeEventHandler
        Private WithEvents Refresh As New Timer With {.Interval = 500}

        Public Sub New(ByVal server As ICPDAS_OPCServer, ByVal handler As DataChangeEventHandler)
            MyBase.New(server)
            AddHandler DataChange, handler
            Refresh.Start()
        End Sub

        Public Function SearchClientHandle(ByVal handle As Integer) As TagDef
            Return Tags.Find(Function(t) t.OpcIDef.HandleClient = handle)
        End Function

        Private Sub Refresh_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Refresh.Tick
            Dim changed As New List(Of ICPDAS_OPCTagState)
            For Each t As TagDef In Tags
                Dim current As ICPDAS_OPCTagState = t.State()
                If t.Reported Is Nothing OrElse Not Equals(current.DataValue, t.Reported.DataValue) OrElse
                        current.Quality <> t.Reported.Quality OrElse current.TimeStamp <> t.Reported.TimeStamp Then
                    t.Reported = current
                    changed.Add(current)
                End If
            Next
            If changed.Count > 0 Then RaiseEvent DataChange(Me, New DataChangeEventArgs With {.sts = changed.ToArray()})
        End Sub

        Public Overrides Sub Dispose()
            Refresh.Dispose()
            MyBase.Dispose()
        End Sub
    End Class

End Namespace
