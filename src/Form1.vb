Imports ICPDAS.OPC.NET
Imports ICPDAS.OPCDA

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'Change this to your local OPC server name
        btnRead.Enabled = False
        btnWrite.Enabled = False
        ServerName = "NAPOPC.Svr.1"
        tbServerName.Text = ServerName

    End Sub

    'A simple OPC client demo form
    '
    '
    '  1) Connect to a local OPC server.
    '  2) Enumerate&Select a tag from OPC server.
    '  3) Read the value of the selected tag.
    '  4) Write the value to the selected tag.
    '  5) Disconnet from the local OPC server.  

    Dim Svr As ICPDAS_OPCServer
    Dim ReadWriteGroup As GroupIO_Synchronous   'GroupIO_Synchronous object handles synchronous immediate direct read from/write to OPC Server
    Dim Grp As GroupIO_Synchronous              'GroupIO_Synchronous object handles synchronous immediate direct read from/write to OPC Server
    Dim AsyncRefrGroup As RefreshGroup          'A GroupIO_Asynchronous object for responsing to OPC data change notification callback
    Dim rGrp As RefreshGroup                    'A GroupIO_Asynchronous object for responsing to OPC data change notification callback
    Dim TagData As TagDef                       'Tag reference of a tag to be stored
    Dim TagTree As ServerTreeBrowser            'OPC server browse class - browse the tag tree of the OPC server
    Dim ServerName As String

    Private Sub TagReadWrite(ByVal lgrp As GroupIO_Synchronous, _
                            ByVal lrgrp As RefreshGroup, _
                            ByVal iTree As ServerTreeBrowser, _
                            ByVal tagId As String)
        '  Creates and Activate a TagRef on the OPC Server 
        Grp = lgrp
        rGrp = lrgrp

        tbTagId.Text = tagId
        ' Reuse the tag if the group already holds it; otherwise add it and look it up again.
        TagData = Grp.Tag(tagId)
        If TagData Is Nothing Then
            Grp.AddTag(tagId)
        End If
        If rGrp.Tag(tagId) Is Nothing Then rGrp.AddTag(tagId)

        TagData = Grp.Tag(tagId)
        ' A tag the group could not add comes back as Nothing, so Read and Write stay disabled.
        If TagData Is Nothing Then
            btnRead.Enabled = False
            btnWrite.Enabled = False
            Exit Sub
        End If

        btnRead.Enabled = True
        btnWrite.Enabled = True

    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click

        '  Connect to the local OPC server

        Dim Status As SERVERSTATUS

        If Svr Is Nothing Then
            tvTags.Nodes.Clear()
            ' Repaint the cleared tree before the blocking connect.
            Update()

            ' a) Set Server Name on which to connect too and establish the connection
            Try
                Svr = New ICPDAS_OPCServer
                Svr.Connect(ServerName)
            Catch err As Exception
                ' Leaving Svr as Nothing keeps Connect retryable.
                Svr = Nothing
                MessageBox.Show(err.Message)
                Exit Sub
            End Try

            ' b) Get Server Time, browse the server and setup the TreeView and create the Read/Write Group and a data change  
            ' notification Group. The notification Group uses a DataChangeEventHandler to register the call back routine

            Try
                Svr.GetServerStatus(Status)
                TagTree = New ServerTreeBrowser(Svr)
                TagTree.CreateTreeNode()
                tvTags.Nodes.Clear()
                tvTags.Nodes.AddRange(TagTree.Root)
                tvTags.ExpandAll()

                ReadWriteGroup = New GroupIO_Synchronous(Svr, 1000)
                AsyncRefrGroup = New RefreshGroup(Svr, New DataChangeEventHandler(AddressOf DataChangeHandler))
            Catch err As Exception
                ' Browse or group setup failed, so the open connection is closed and Svr cleared
                ' to allow a retry.
                If Not ReadWriteGroup Is Nothing Then ReadWriteGroup.Dispose()
                Svr.Disconnect()
                Svr = Nothing
                Exit Sub
            End Try

            btnConnect.Enabled = False
            btnDisconnect.Enabled = True

        End If

    End Sub

    Public Sub DataChangeHandler(ByVal sender As Object, ByVal e As DataChangeEventArgs)

        '  OPC data change notification callback

        For i As Integer = 0 To e.sts.Length - 1
            Dim vDatetime As DateTime
            Dim clientHandle As Integer = e.sts(i).HandleClient
            Dim qualityText As String
            Dim changedTag As TagDef
            Dim vValue As Object = e.sts(i).DataValue
            qualityText = AsyncRefrGroup.GetQualityString(e.sts(i).Quality)
            ' FromFileTime takes 100-nanosecond ticks since 1601 UTC and returns local time.
            vDatetime = DateTime.FromFileTime(e.sts(i).TimeStamp)
            ' SearchClientHandle gives Nothing for a handle this group does not hold.
            changedTag = AsyncRefrGroup.SearchClientHandle(clientHandle)
            If Not changedTag Is Nothing Then
                Dim changedTagId As String = changedTag.OpcIDef.TagID
            End If
        Next

    End Sub

    Private Sub btnDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisconnect.Click

        '  Disconnect from the local OPC server

        If Not Svr Is Nothing Then

            'Release reference to group object in .NET wrapper object
            AsyncRefrGroup.Dispose()
            ' Both groups were created on Svr, so they are released before the connection they
            ' depend on.
            ReadWriteGroup.Dispose()

            Svr.Disconnect()
            ' Clearing Svr lets btnConnect connect again.
            Svr = Nothing
        End If

        btnConnect.Enabled = True
        btnDisconnect.Enabled = False
        btnRead.Enabled = False
        btnWrite.Enabled = False
        tbTagId.Text = ""
        tvTags.Nodes.Clear()

    End Sub

    Private Sub tvTags_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTags.AfterSelect
        '  display tag information in setting tag list when selected
        Dim node As TreeNode
        Dim OPCitemId As String
        tbReadValue.Clear()
        tbWriteValue.Clear()
        tbTimestamp.Clear()
        tbQuality.Clear()

        ' Only mouse selections bind a tag; selections made by keyboard or by code still clear the
        ' fields above but leave TagData on the previously bound tag.
        If e.Action <> TreeViewAction.ByMouse Then Exit Sub
        node = e.Node
        ' Branches carry no value, so only tag nodes are bound.
        If TagTree.TagorBranch(node) = True Then

            OPCitemId = TagTree.TagName(node)
            TagReadWrite(ReadWriteGroup, AsyncRefrGroup, TagTree, OPCitemId)

            btnRead.Enabled = Not TagData Is Nothing
            btnWrite.Enabled = Not TagData Is Nothing

        End If

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        '  read the selected tag from the server cache
        Dim vtstate As ICPDAS_OPCTagState
        Dim vres As Integer

        ' Reads the server cache, not the device, so the value is only as fresh as the server's
        ' last update.
        vres = Grp.Read(OPCDATASOURCE.OPC_DS_CACHE, TagData, vtstate)
        If ICPDAS.OPC.HRESULTS.Succeeded(vres) = False Then
            tbReadValue.Text = ""
            tbQuality.Text = ""
            tbTimestamp.Text = ""
            Exit Sub
        End If
        ' The call can succeed and still return no state object.
        If vtstate Is Nothing Then Exit Sub
        ' The per-item error is checked apart from the call's result; quality and timestamp are
        ' shown either way.
        If ICPDAS.OPC.HRESULTS.Succeeded(vtstate.Error) Then
            tbReadValue.Text = vtstate.DataValue.ToString
        Else
            tbReadValue.Text = ""
        End If
        tbQuality.Text = Grp.GetQualityString(vtstate.Quality)
        Dim vDatetime As DateTime = DateTime.FromFileTime(vtstate.TimeStamp)
        tbTimestamp.Text = vDatetime.ToString

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        '  write the value to the selected tag
        Dim vtstate As ICPDAS_OPCTagState
        Dim vres As Integer

        ' This cache read runs before the write, so the quality and timestamp shown below belong
        ' to the value held before the write.
        vres = Grp.Read(OPCDATASOURCE.OPC_DS_CACHE, TagData, vtstate)
        Dim writeres As Integer
        ' The typed text is passed as a String.
        writeres = Grp.Write(TagData, tbWriteValue.Text)
        tbReadValue.Clear()

        If ICPDAS.OPC.HRESULTS.Succeeded(writeres) = False Then
            Exit Sub
        End If
        If vtstate Is Nothing Then Exit Sub

        tbQuality.Text = Grp.GetQualityString(vtstate.Quality)
        Dim vDatetime As DateTime = DateTime.FromFileTime(vtstate.TimeStamp)
        tbTimestamp.Text = vDatetime.ToString

    End Sub

    Private Sub About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles About.Click
        Dim dlg As About
        dlg = New About
        dlg.ShowDialog()
    End Sub
End Class
