Imports remotesysteminformation

''' <summary>The program's jobs, run through Form1 on computers written into a WBEM_HOSTS folder.</summary>
Public Class JobTests
    Implements IDisposable

    Private ReadOnly Hosts As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Hosts)
        Environment.SetEnvironmentVariable("WBEM_HOSTS", Hosts)
        ' Computer a covers the joining cases: two processors, where " CPU A " keeps its spaces in
        ' the file; disk D: with empty Size and FreeSpace; and a second adapter whose MAC and
        ' connection ID are empty, which RowA leaves out.
        File.WriteAllText(Path.Combine(Hosts, "a.txt"), String.Join(vbLf,
            "[Win32_OperatingSystem]", "Caption=Windows 7", "CSDVersion=Service Pack 1",
            "[Win32_Processor]", "Name= CPU A ", "[Win32_Processor]", "Name=CPU B",
            "[Win32_ComputerSystem]", "TotalPhysicalMemory=8589934592",
            "[Win32_LogicalDisk]", "Caption=C:", "Size=107374182400", "FreeSpace=53687091200",
            "[Win32_LogicalDisk]", "Caption=D:", "Size=", "FreeSpace=",
            "[Win32_NetworkAdapter]", "Name=NIC", "MACAddress=00:11", "NetConnectionID=LAN",
            "[Win32_NetworkAdapter]", "Name=Miniport", "MACAddress=", "NetConnectionID=",
            "[Win32_VideoController]", "Caption=VGA", "[Win32_SoundDevice]", "Caption=HDA",
            "[Win32_Printer]", "Caption=P1", "[Win32_Printer]", "Caption=P2"))
        ' Computer b has no processor, disk or device instances, and 536870912 bytes is 512 ×
        ' 1024², which shows as "512MB". The name "missing" has no file, so GetObject throws
        ' COMException and the row reads "Failed to Connect".
        File.WriteAllText(Path.Combine(Hosts, "b.txt"), String.Join(vbLf,
            "[Win32_OperatingSystem]", "Caption=Server", "CSDVersion=",
            "[Win32_ComputerSystem]", "TotalPhysicalMemory=536870912"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deleting recursively also removes Inventory.xls, which the export test saves into this
        ' folder.
        Directory.Delete(Hosts, True)
    End Sub

    ''' <summary>
    ''' 8589934592 is 8 × 1024³, so it shows as "8GB". The sizes 107374182400 and 53687091200 are
    ''' 100 and 50 × 1024³, giving "C:100GB/50GB".
    ''' </summary>
    Private Shared ReadOnly RowA As String() = {"a", "Windows 7", "Service Pack 1", "CPU A, CPU B", "8GB", "C:100GB/50GB, D:", "NIC (00:11)", "VGA", "HDA", "P1, P2"}

    Private Shared Function Row(ByVal Item As ListViewItem) As String()
        ' The first sub-item holds the item's own text, so the array starts with the computer
        ' name.
        Return Item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(SubItem) SubItem.Text).ToArray
    End Function

    ''' <summary>Once a modal window opens, clicks its button of that text, as a user would.</summary>
    Private Shared Sub Answer(ByVal ButtonText As String)
        ' PerformClick does not return while a modal dialog is open, so Answer must be called
        ' before that click. The form's Timer ticks inside the dialog's message loop and polls for
        ' the dialog every 200 ms.
        Dim Timer As New Timer With {.Interval = 200}
        AddHandler Timer.Tick, Sub()
                                   Dim Dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(Open) Open.Modal)
                                   If Dialog Is Nothing Then Return
                                   ' Disposing the timer before clicking makes it answer one
                                   ' dialog only.
                                   Timer.Dispose()
                                   Dialog.Controls.OfType(Of Button).First(Function(Choice) Choice.Text = ButtonText).PerformClick()
                               End Sub
        Timer.Start()
    End Sub

    Private Class StartProbe
        Inherits Global.remotesysteminformation.My.MyApplication

        ''' <summary>
        ''' OnCreateMainForm is protected, so this subclass exposes the MainForm it sets without
        ''' starting the application.
        ''' </summary>
        Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Public Sub StartOpensForm1WithItsMenuHidden()
        Dim Main As Form1 = Assert.IsType(Of Form1)(New StartProbe().CreateMainForm())
        Main.Show()
        Assert.Equal("Remote System Information", Main.Text)
        Assert.False(Main.ComputerToolStripMenuItem1.Available)
        Main.Close()
    End Sub

    <Fact>
    Public Sub RemoteInfoListsOneRowForEachComputer()
        Using Main As New Form1
            Main.Show()
            Main.remotesysinfo("a, missing ,b")
            Assert.Equal(3, Main.LstVRI.Items.Count)
            Assert.Equal(RowA, Row(Main.LstVRI.Items(0)))
            ' The name keeps its surrounding spaces, and a failed row has only two columns.
            Assert.Equal({" missing ", "Failed to Connect"}, Row(Main.LstVRI.Items(1)))
            Assert.Equal({"b", "Server", "", "", "512MB", "", "", "", "", ""}, Row(Main.LstVRI.Items(2)))
            Assert.True(Main.ComputerToolStripMenuItem1.Available)
            Assert.True(Main.ExportToExcelToolStripMenuItem.Enabled)
            Assert.True(Main.ExportToExcelToolStripMenuItem.Available)
        End Using
    End Sub

    <Fact>
    Public Sub RemoteInfoAsksBeforeClearingTheRows()
        Using Main As New Form1
            Main.Show()
            Main.Button1.PerformClick()
            Assert.Empty(Main.LstVRI.Items)
            Main.txtrcomnames.Text = "a"
            Main.Button1.PerformClick()
            Main.txtrcomnames.Text = "b"
            Answer("Cancel")
            Main.Button1.PerformClick()
            Assert.Equal(RowA, Row(Main.LstVRI.Items.Cast(Of ListViewItem).Single))
            Answer("OK")
            Main.Button1.PerformClick()
            Assert.Equal("b", Main.LstVRI.Items.Cast(Of ListViewItem).Single.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheCheckedRowsUnderTheHeader()
        Dim Saved As String = Path.Combine(Hosts, "Inventory.xls")
        Using Main As New Form1
            Main.Show()
            Main.remotesysinfo("a,b,missing")
            Main.LstVRI.Items(0).Checked = True
            Main.LstVRI.Items(2).Checked = True
            Main.FD_sysinfo.FileName = Saved
            Answer("Save")
            Main.ExportToExcelToolStripMenuItem.PerformClick()
        End Using
        ' Unchecked b is omitted. The missing row has two cells, so SaveAs writes just two
        ' tab-separated columns on that line.
        Assert.Equal({String.Join(vbTab, "Computer Name", "OS", "Service Pack", "CPU", "RAM", "Local Disks", "NIC", "Display", "Sound", "Printer"),
                      String.Join(vbTab, RowA), "missing" & vbTab & "Failed to Connect"}, File.ReadAllLines(Saved))
    End Sub

End Class
