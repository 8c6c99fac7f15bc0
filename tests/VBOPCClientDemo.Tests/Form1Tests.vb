Imports System.Reflection
Imports ICPDAS.OPC.NET
Imports ICPDAS.OPCDA

' Drives Form1 as a user does, on the OPC client replacement and the server stand-in in stubs/.
Public Class Form1Tests

    ''' <summary>
    ''' Show raises the form's Load event, and DoEvents then processes the pending window messages,
    ''' so the form is on screen before a test clicks anything.
    ''' </summary>
    Private Shared Function Shown() As Form1
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Reads a private instance field of Form1 by name through reflection; a misspelled name makes
    ''' GetField return Nothing and the call fails.
    ''' </summary>
    Private Shared Function Field(ByVal form As Form1, ByVal name As String) As Object
        Return GetType(Form1).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form)
    End Function

    ' A click on the tree node at this item ID or branch.
    Private Shared Sub Pick(ByVal form As Form1, ByVal path As String)
        ' Walks the dotted path one part at a time, looking each part up by key; ServerTreeBrowser
        ' gives each node a key equal to its text, so "Digital.Alarm" finds Alarm under Digital.
        Dim nodes As TreeNodeCollection = form.tvTags.Nodes
        Dim node As TreeNode = Nothing
        For Each part As String In path.Split("."c)
            node = nodes(part)
            nodes = node.Nodes
        Next
        ' OnAfterSelect is protected, so reflection calls it to raise AfterSelect with the ByMouse
        ' action that a real click reports.
        GetType(TreeView).GetMethod("OnAfterSelect", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(form.tvTags, {New TreeViewEventArgs(node, TreeViewAction.ByMouse)})
    End Sub

    Private Shared Function ReadBack(ByVal form As Form1) As String
        form.btnRead.PerformClick()
        Return form.tbReadValue.Text
    End Function

    <Fact>
    Public Sub StartShowsServerNameWithOnlyConnectEnabled()
        Using form As Form1 = Shown()
            Assert.Equal("NAPOPC.Svr.1", form.tbServerName.Text)
            Assert.True(form.btnConnect.Enabled)
            Assert.False(form.btnRead.Enabled Or form.btnWrite.Enabled Or form.btnDisconnect.Enabled)
            Assert.Equal(2, form.tvTags.ImageList.Images.Count)
        End Using
    End Sub

    ''' <summary>
    ''' The timer ticks on the UI thread while the dialog's message loop runs, so it can find the
    ''' open About form and click OK; the timer stops first so later ticks do nothing.
    ''' </summary>
    <Fact>
    Public Sub AboutOpensTheDialogAndOkClosesIt()
        Using form As Form1 = Shown(), closer As New Timer With {.Interval = 100}
            Dim dialog As About = Nothing
            AddHandler closer.Tick, Sub()
                                        dialog = Application.OpenForms.OfType(Of About)().FirstOrDefault()
                                        If dialog IsNot Nothing Then closer.Stop() : dialog.btnOK.PerformClick()
                                    End Sub
            closer.Start()
            form.About.PerformClick()
            Assert.NotNull(dialog)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.False(dialog.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectBrowsesTheServerIntoTheTree()
        Using form As Form1 = Shown()
            form.btnConnect.PerformClick()
            ' The names are sorted before comparing, so the test does not depend on the order in
            ' which the items were browsed into the tree.
            Assert.Equal({"Analog", "Digital"}, form.tvTags.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(s) s))
            Assert.Equal(3, form.tvTags.Nodes("Analog").Nodes.Count)
            Assert.False(form.btnConnect.Enabled)
            Assert.True(form.btnDisconnect.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectWithNoServerStaysDisconnectedAndCanBeTriedAgain()
        ' The failed Connect shows a message box, and this timer closes whichever open form is not
        ' the main window.
        Using form As Form1 = Shown(), closer As New Timer With {.Interval = 100}
            ' Closes the message box that tells why Connect failed.
            AddHandler closer.Tick, Sub()
                                        Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form)
                                        If box IsNot Nothing Then closer.Stop() : box.Close()
                                    End Sub
            closer.Start()
            ' The relative name resolves against the current directory to a file that does not
            ' exist, so the server can't be opened and Connect fails; Finally clears the variable
            ' so later connects use the default item file.
            Environment.SetEnvironmentVariable("OPC_STANDIN_ITEMS", "no-such-items.txt")
            Try
                form.btnConnect.PerformClick()
            Finally
                Environment.SetEnvironmentVariable("OPC_STANDIN_ITEMS", Nothing)
            End Try
            Assert.True(form.btnConnect.Enabled)
            Assert.False(form.btnDisconnect.Enabled)
            Assert.Equal(0, form.tvTags.Nodes.Count)
            ' With the variable cleared, the default item file is read again, so the same form
            ' connects on the second try.
            form.btnConnect.PerformClick()
            Assert.True(form.btnDisconnect.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ClickingAnItemBindsItAndABranchBindsNothing()
        Using form As Form1 = Shown()
            form.btnConnect.PerformClick()
            ' A branch node has no Tag, so TagorBranch is False and no item is bound.
            Pick(form, "Digital")
            Assert.Equal("", form.tbTagId.Text)
            Assert.False(form.btnRead.Enabled Or form.btnWrite.Enabled)
            Pick(form, "Digital.Alarm")
            Assert.Equal("Digital.Alarm", form.tbTagId.Text)
            Assert.True(form.btnRead.Enabled And form.btnWrite.Enabled)
            ' A node added by hand carries an item ID that the server's items lack, so the item
            ' can't be bound and both buttons stay off.
            form.tvTags.Nodes("Digital").Nodes.Add("Gone", "Gone").Tag = "Digital.Gone"
            Pick(form, "Digital.Gone")
            Assert.False(form.btnRead.Enabled Or form.btnWrite.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReadShowsValueQualityAndTimestamp()
        Using form As Form1 = Shown()
            form.btnConnect.PerformClick()
            Pick(form, "Analog.Serial")
            Assert.Equal("AI-0042", ReadBack(form))
            Assert.Equal("Good", form.tbQuality.Text)
            Assert.True(DateTime.Now.Subtract(DateTime.Parse(form.tbTimestamp.Text)).TotalDays < 1)
        End Using
    End Sub

    <Fact>
    Public Sub WriteStoresConvertibleValuesOnWritableItemsOnly()
        Using form As Form1 = Shown()
            form.btnConnect.PerformClick()
            Pick(form, "Analog.Setpoint")
            ' The first pass stores 42; Convert.ChangeType throws on "" and "4x" for the item's
            ' type, so Write answers OPC_E_BADTYPE and 42 stays.
            For Each typed As String In {"42", "", "4x"}
                form.tbWriteValue.Text = typed
                form.btnWrite.PerformClick()
                Assert.Equal("42", ReadBack(form))
            Next
            ' A read-only item makes Write return OPC_E_BADRIGHTS before any conversion is tried.
            Pick(form, "Analog.Serial")
            form.tbWriteValue.Text = "changed"
            form.btnWrite.PerformClick()
            Assert.Equal("AI-0042", ReadBack(form))
        End Using
    End Sub

    <Fact>
    Public Sub WrittenValueReachesTheDataChangeHandler()
        Using form As Form1 = Shown()
            form.btnConnect.PerformClick()
            ' A second handler is attached to the form's own refresh group, which is read from its
            ' private field.
            Dim group As RefreshGroup = CType(Field(form, "AsyncRefrGroup"), RefreshGroup)
            Dim reported As ICPDAS_OPCTagState = Nothing
            AddHandler group.DataChange, Sub(sender, e) reported = e.sts.FirstOrDefault(Function(s) Equals(s.DataValue, 7))
            Pick(form, "Analog.Setpoint")
            form.tbWriteValue.Text = "7"
            form.btnWrite.PerformClick()
            ' The refresh timer is a Windows Forms timer that ticks every 500 ms on the UI thread,
            ' so the loop has to pump messages; it gives up after ten seconds.
            Dim deadline As DateTime = DateTime.Now.AddSeconds(10)
            Do While reported Is Nothing AndAlso DateTime.Now < deadline
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.NotNull(reported)
            ' Client handles are positions counted from 1 as items are added, so the reported
            ' handle maps back to the written item.
            Assert.Equal("Analog.Setpoint", group.SearchClientHandle(reported.HandleClient).OpcIDef.TagID)
        End Using
    End Sub

    <Fact>
    Public Sub DisconnectClearsTheWindowAndClosingDisconnects()
        ' There is no Using block, because the test closes the form itself and then inspects its
        ' field.
        Dim form As Form1 = Shown()
        form.btnConnect.PerformClick()
        Pick(form, "Digital.Pump")
        form.btnDisconnect.PerformClick()
        Assert.Equal(0, form.tvTags.Nodes.Count)
        Assert.Equal("", form.tbTagId.Text)
        Assert.False(form.btnRead.Enabled Or form.btnWrite.Enabled Or form.btnDisconnect.Enabled)
        form.btnConnect.PerformClick()
        Assert.Equal(2, form.tvTags.Nodes.Count)
        form.Close()
        ' After Close, the private Svr field is Nothing, which shows that closing the window also
        ' disconnects.
        Assert.Null(Field(form, "Svr"))
    End Sub

End Class
