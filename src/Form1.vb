''' <summary>
''' Queries a comma-separated list of computers over WMI, shows one ListView row per computer, and
''' can export the checked rows to an Excel workbook. Button1 clears LstVRI and passes the text box
''' to remotesysinfo. remotesysinfo adds, for each reachable computer, nine subitems in a fixed
''' order: OS, service pack, CPU, RAM, disks, network, display, sound and printer. The export reads
''' those subitems by position into columns 2 to 10, so the order of arrTypes and the header row
''' must stay in step. The computer menu stays hidden until a query runs, and export is shown only
''' afterwards.
''' </summary>
Public Class Form1

#Region "Export to Excel"


    ''' <summary>
    ''' Writes headers in row 1 and each checked item on the next free row. SkipCount counts
    ''' unchecked items so the rows have no gaps: with items 0 and 2 checked and item 1 unchecked,
    ''' i=1 goes to row 2, i=2 raises SkipCount to 1, and i=3 goes to row 3+1-1=3.
    ''' </summary>
    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        Dim SkipCount As Integer
        Dim i, j As Integer
        Dim xlapp As Excel.Application
        Dim xlwbook As Excel.Workbook
        Dim xlsheet As Excel.Worksheet

        ' Creating the Excel COM object fails when Excel is not installed, so the method stops
        ' here before it touches any workbook.
        Try
            xlapp = New Excel.ApplicationClass
        Catch ex As Exception
            MsgBox("Microsoft Excel is Required", MsgBoxStyle.Critical, "MS Excel Required")
            Exit Sub
        End Try


        xlwbook = xlapp.Workbooks.Add
        ' Excel collections are 1-based, so this is the first sheet of the new workbook.
        xlsheet = xlwbook.Worksheets(1)

        Try
            xlsheet.Cells(1, 1).Value = "Computer Name"
            xlsheet.Cells(1, 2).Value = "OS"
            xlsheet.Cells(1, 3).Value = "Service Pack"
            xlsheet.Cells(1, 4).Value = "CPU"
            xlsheet.Cells(1, 5).Value = "RAM"
            xlsheet.Cells(1, 6).Value = "Local Disks"
            xlsheet.Cells(1, 7).Value = "NIC"
            xlsheet.Cells(1, 8).Value = "Display"
            xlsheet.Cells(1, 9).Value = "Sound"
            xlsheet.Cells(1, 10).Value = "Printer"


            ' i runs from 1, so row i+1 leaves row 1 for the headers, and items are read at index
            ' i-1.
            For i = 1 To LstVRI.Items.Count
                If LstVRI.Items(i - 1).Checked = True Then
                    xlsheet.Cells(i + 1 - SkipCount, 1).Value = LstVRI.Items(i - 1).Text
                    ' A computer that could not be reached has only one subitem, so reading
                    ' SubItems(2..9) would throw. Only column 2 is filled for it.
                    If LstVRI.Items(i - 1).SubItems(1).Text = "Failed to Connect" Then
                        xlsheet.Cells(i + 1 - SkipCount, 2).Value = "Failed to Connect"
                    Else
                        ' Subitems 1 to 9 map to columns 2 to 10, which line up with the headers
                        ' above. This needs every connected row to carry all nine subitems.
                        For j = 1 To 9
                            xlsheet.Cells(i + 1 - SkipCount, j + 1).Value = LstVRI.Items(i - 1).SubItems(j).Text
                        Next
                    End If
                Else
                    SkipCount = SkipCount + 1
                End If
            Next i


            xlsheet.Cells.EntireColumn.AutoFit()

            FD_sysinfo.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            ' Turning alerts off keeps Excel from prompting when SaveAs overwrites an existing
            ' file.
            xlapp.DisplayAlerts = False
            ' If the dialog is cancelled, nothing is saved, but the workbook is still closed and
            ' Excel quit.
            If FD_sysinfo.ShowDialog() = DialogResult.OK Then xlsheet.SaveAs(FD_sysinfo.FileName)  'save as file here
            xlwbook.Close()
            xlapp.Application.Quit()

            xlsheet = Nothing
            xlwbook = Nothing
            xlapp = Nothing
        Catch ex As Exception
            ' Closing and quitting here as well keeps a failed save from leaving the Excel process
            ' open.
            MsgBox("The workbook was not saved: " & ex.Message, MsgBoxStyle.Critical, "Export to Excel")
            xlwbook.Close()
            xlapp.Application.Quit()

            xlsheet = Nothing
            xlwbook = Nothing
            xlapp = Nothing
        End Try
        ' Collecting frees the COM objects that are no longer referenced, so Excel can exit.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

#End Region

#Region "Description Filled"

    ''' <summary>
    ''' Fills one LstVRI row per name in WhatPC. Each name is trimmed for the connection but added
    ''' to the list as typed. The loop over arrTypes adds subitems in array order: two for the
    ''' operating system and one for each other class, nine in all.
    ''' </summary>
    Sub remotesysinfo(ByVal WhatPC As String)
        Dim objwmiservice As WbemScripting.SWbemServices
        Dim colitems As WbemScripting.SWbemObjectSet
        Dim obj As WbemScripting.SWbemObject
        Dim i As Integer
        Dim computeritem As System.Windows.Forms.ListViewItem
        Dim arrcomputers() As Object
        Dim WMIWork As Object
        Dim strcomputer As String
        arrcomputers = WhatPC.Split(New Char() {","c})
        ' The index loop below reads exactly eight entries, and their order sets the column order
        ' the export expects.
        Dim arrTypes() As String = {"Win32_OperatingSystem", "Win32_Processor", "Win32_ComputerSystem", "Win32_LogicalDisk", "Win32_NetworkAdapter", "Win32_VideoController", "Win32_SoundDevice", "Win32_Printer"}
        LstVRI.View = View.Details

        ComputerToolStripMenuItem1.Visible = True
        If arrcomputers.Length <> 0 Then
            Prog_ListComputer.Value = 0
            Prog_ListComputer.Show()
            ' The step is 100 divided by the computer count, rounded to an integer. With 3
            ' computers it is 33, so the bar ends at 99 rather than 100.
            Prog_ListComputer.Step = CType((100 / arrcomputers.Length), Integer)
        End If
        Update()
        For Each strcomputer In arrcomputers
            ' The second argument is the image index, not a column.
            computeritem = LstVRI.Items.Add(strcomputer, 0)
            Try
                '##### Connects to computer
                objwmiservice = GetObject("winmgmts:\\" & strcomputer.Trim)
            Catch
                ' This single subitem is the marker the export looks for. The GoTo also skips
                ' PerformStep, so the progress bar does not advance for computers that fail.
                computeritem.SubItems.Add("Failed to Connect")
                GoTo NextComputer
            End Try

            For i = 0 To 7
                colitems = objwmiservice.InstancesOf(arrTypes(i))
                ' Reset for each WMI class so values from the previous class do not carry into the
                ' next subitem.
                WMIWork = ""
                ' The OS class adds two subitems, Caption then CSDVersion, which fill the OS and
                ' Service Pack columns.
                If arrTypes(i) = "Win32_OperatingSystem" Then
                    For Each obj In colitems
                        computeritem.SubItems.Add(obj.Properties_.Item("Caption").Value.ToString)
                        computeritem.SubItems.Add(CStr(obj.Properties_.Item("CSDVersion").Value))
                    Next
                End If

                If arrTypes(i) = "Win32_Processor" Then
                    For Each obj In colitems
                        ' One name per processor instance, joined with ", ". A two-socket machine
                        ' gives "name, name".
                        If WMIWork <> "" Then
                            WMIWork = WMIWork & ", " & obj.Properties_.Item("Name").Value.ToString.Trim
                        Else
                            WMIWork = obj.Properties_.Item("Name").Value.ToString.Trim
                        End If
                    Next
                    computeritem.SubItems.Add(WMIWork)
                End If
                If arrTypes(i) = "Win32_ComputerSystem" Then
                    For Each obj In colitems
                        ' Bytes are divided by 1024 twice and rounded to MB. Results of 1000 MB or
                        ' more become rounded GB: 8589934592 bytes gives 8192 MB, then "8GB".
                        ' 536870912 bytes gives "512MB". With several instances, only the last one
                        ' is kept.
                        WMIWork = obj.Properties_.Item("TotalPhysicalMemory").Value.ToString
                        If Int(WMIWork) > 0 Then
                            WMIWork = Math.Round(Int(WMIWork) / 1024 / 1024).ToString
                            If Int(WMIWork) >= 1000 Then
                                WMIWork = Math.Round(Int(WMIWork) / 1024).ToString & "GB"
                            Else
                                WMIWork = WMIWork & "MB"
                            End If
                        End If
                    Next
                    computeritem.SubItems.Add(WMIWork)
                End If
                If arrTypes(i) = "Win32_LogicalDisk" Then
                    For Each obj In colitems
                        If WMIWork <> "" Then
                            ' Each disk becomes Caption, size, "/", free, using the same MB/GB
                            ' rounding as RAM. A C: drive of 500107862016 bytes with 107374182400
                            ' free gives 476940 MB, then 466 GB, and 102400 MB, then 100 GB, for
                            ' "C:466GB/100GB". When Int cannot convert the text, the empty Catch
                            ' leaves the raw text in place.
                            Dim DiskSize, DiskFree As Object
                            DiskSize = CStr(obj.Properties_.Item("Size").Value)
                            Try
                                If Int(DiskSize) > 0 Then
                                    DiskSize = Math.Round(Int(DiskSize) / 1024 / 1024).ToString
                                    If Int(DiskSize) >= 1000 Then
                                        DiskSize = Math.Round(Int(DiskSize) / 1024).ToString & "GB"
                                    Else
                                        DiskSize = DiskSize & "MB"
                                    End If
                                End If
                            Catch
                            End Try
                            DiskFree = CStr(obj.Properties_.Item("FreeSpace").Value)
                            Try
                                If Int(DiskFree) > 0 Then
                                    DiskFree = Math.Round(Int(DiskFree) / 1024 / 1024).ToString
                                    If Int(DiskFree) >= 1000 Then
                                        DiskFree = Math.Round(Int(DiskFree) / 1024).ToString & "GB"
                                    Else
                                        DiskFree = DiskFree & "MB"
                                    End If
                                End If
                            Catch
                            End Try

                            ' When both parts are empty, only the caption is listed, without the
                            ' "/" separator.
                            If DiskSize <> "" Or DiskFree <> "" Then
                                WMIWork = WMIWork & ", " & obj.Properties_.Item("Caption").Value.ToString & DiskSize & "/" & DiskFree
                            Else
                                WMIWork = WMIWork & ", " & obj.Properties_.Item("Caption").Value.ToString
                            End If
                        Else
                            'First Row
                            Dim DiskSize, DiskFree As Object
                            DiskSize = CStr(obj.Properties_.Item("Size").Value)
                            Try
                                If Int(DiskSize) > 0 Then
                                    DiskSize = Math.Round(Int(DiskSize) / 1024 / 1024).ToString
                                    If Int(DiskSize) >= 1000 Then
                                        DiskSize = Math.Round(Int(DiskSize) / 1024).ToString & "GB"
                                    Else
                                        DiskSize = DiskSize & "MB"
                                    End If
                                End If
                            Catch
                            End Try
                            DiskFree = CStr(obj.Properties_.Item("FreeSpace").Value)
                            Try
                                If Int(DiskFree) > 0 Then
                                    DiskFree = Math.Round(Int(DiskFree) / 1024 / 1024).ToString
                                    If Int(DiskFree) >= 1000 Then
                                        DiskFree = Math.Round(Int(DiskFree) / 1024).ToString & "GB"
                                    Else
                                        DiskFree = DiskFree & "MB"
                                    End If
                                End If
                            Catch
                            End Try
                            If DiskSize <> "" Or DiskFree <> "" Then
                                ' The first disk starts the list with no leading ", ". Later disks
                                ' take the other branch.
                                WMIWork = obj.Properties_.Item("Caption").Value.ToString & DiskSize & "/" & DiskFree
                            Else
                                WMIWork = obj.Properties_.Item("Caption").Value.ToString
                            End If
                        End If
                    Next
                    computeritem.SubItems.Add(WMIWork)
                End If
                If arrTypes(i) = "Win32_NetworkAdapter" Then
                    For Each obj In colitems
                        Try
                            ' Adapters with an empty NetConnectionID are skipped. If reading it
                            ' throws, the Catch swallows the error and the adapter is still
                            ' listed.
                            If arrTypes(i) = "Win32_NetworkAdapter" And obj.Properties_.Item("NetConnectionID").Value.ToString = "" Then
                                Continue For
                            End If
                        Catch ex As Exception

                        End Try
                        If WMIWork <> "" Then
                            ' Each listed adapter is written as "Name (MAC)".
                            WMIWork = WMIWork & ", " & obj.Properties_.Item("Name").Value.ToString.Trim & " (" & obj.Properties_.Item("MACAddress").Value.ToString.Trim & ")"
                        Else
                            WMIWork = obj.Properties_.Item("Name").Value.ToString.Trim & " (" & obj.Properties_.Item("MACAddress").Value.ToString.Trim & ")"
                        End If
                    Next
                    computeritem.SubItems.Add(WMIWork)
                End If
                ' Video, sound and printer entries use the same joining pattern: Caption values
                ' separated by ", ".
                If arrTypes(i) = "Win32_VideoController" Then
                    For Each obj In colitems
                        If WMIWork <> "" Then
                            WMIWork = WMIWork & ", " & obj.Properties_.Item("Caption").Value.ToString
                        Else
                            WMIWork = obj.Properties_.Item("Caption").Value.ToString
                        End If
                    Next
                    computeritem.SubItems.Add(WMIWork)
                End If
                If arrTypes(i) = "Win32_SoundDevice" Then
                    For Each obj In colitems
                        If WMIWork <> "" Then
                            WMIWork = WMIWork & ", " & obj.Properties_.Item("Caption").Value.ToString
                        Else
                            WMIWork = obj.Properties_.Item("Caption").Value.ToString
                        End If
                    Next
                    computeritem.SubItems.Add(WMIWork)
                End If
                If arrTypes(i) = "Win32_Printer" Then
                    For Each obj In colitems
                        If WMIWork <> "" Then
                            WMIWork = WMIWork & ", " & obj.Properties_.Item("Caption").Value.ToString
                        Else
                            WMIWork = obj.Properties_.Item("Caption").Value.ToString
                        End If
                    Next
                    computeritem.SubItems.Add(WMIWork)
                End If
            Next
            ' The query runs on the UI thread, so repainting here shows each row as soon as that
            ' computer is done.
            Update()
            LstVRI.Update()
            Prog_ListComputer.PerformStep()
NextComputer:
        Next
        Update()
        ' Export becomes available only after a query has filled the list.
        ExportToExcelToolStripMenuItem.Enabled = True
        ExportToExcelToolStripMenuItem.Visible = True
        Prog_ListComputer.Hide()
    End Sub



#End Region

    ''' <summary>
    ''' Asks for confirmation only when rows already exist. Cancel keeps them. An empty text box
    ''' clears the list without running a query.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If LstVRI.Items.Count <> 0 Then
            If MsgBox("Clear current information", MsgBoxStyle.OkCancel, "Remote System Information") = vbOK Then
                LstVRI.Items.Clear()
                If txtrcomnames.Text <> "" Then remotesysinfo(txtrcomnames.Text)
            Else
                Exit Sub
            End If
        Else
            LstVRI.Items.Clear()
            If txtrcomnames.Text <> "" Then remotesysinfo(txtrcomnames.Text)
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Kept hidden until remotesysinfo makes it visible.
        ComputerToolStripMenuItem1.Visible = False

    End Sub
End Class
