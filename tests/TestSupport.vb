<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared by the tests: a book in the layout MakeNewBook writes, and a way to drive a modal
''' dialog. The program's globals are shared, so the tests run one at a time.
''' </summary>
Public Module TestSupport

    ''' <summary>
    ''' Sets the globals that FormMain_Load sets from the program's own assembly version.
    ''' </summary>
    Public Sub UseProgramVersion()
        Dim v As Version = GetType(家計簿.FormMain).Assembly.GetName().Version
        MajorVersion = v.Major
        MinorVersion = v.Minor
    End Sub

    ''' <summary>
    ''' A new folder for one test, named with backslashes as the program joins paths.
    ''' </summary>
    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "kakeibo-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder.Replace("/", "\")
    End Function

    ''' <summary>
    ''' Writes a catalog and its twelve empty month files as MakeNewBook does, and returns the
    ''' catalog's full name.
    ''' </summary>
    Public Function MakeBook(ByVal folder As String, ByVal year As Integer) As String
        Dim catalog As String = folder & "\book.bhk"
        Dim lines As New List(Of String) From {"家計簿V" & MajorVersion, "Create = " & Date.Now, CStr(year)}
        For m As Integer = 1 To 12
            lines.Add("book" & year & Format(m, "00") & ".txt")
            File.WriteAllLines(folder & "\book" & year & Format(m, "00") & ".txt",
                {"家計簿V" & MajorVersion, "Create = " & Date.Now, "Update = " & Date.Now, CStr(m), "0", "0", "0", "0", "0"})
        Next
        File.WriteAllLines(catalog, lines)
        Return catalog
    End Function

    ''' <summary>
    ''' Writes one month file of a MakeBook book for 2026 with the given codes (ID,Name,Group,
    ''' Budget) and entries (No,Day,Code1,Group1,Item,Code2,Group2,Account,Comment), no banks,
    ''' cards or items.
    ''' </summary>
    Public Sub WriteMonth(ByVal folder As String, ByVal month As Integer, ByVal codes As String(), ByVal entries As String())
        Dim lines As New List(Of String) From {"家計簿V" & MajorVersion, "Create = " & Date.Now, "Update = " & Date.Now, CStr(month), CStr(codes.Length)}
        lines.AddRange(codes)
        lines.AddRange({"0", "0", "0", CStr(entries.Length)})
        lines.AddRange(entries)
        File.WriteAllLines(folder & "\book2026" & Format(month, "00") & ".txt", lines)
    End Sub

    ''' <summary>
    ''' Writes one month file of a MakeBook book for 2026 with the given banks (ID,Name,Initial,
    ''' Current), cards (ID,Name,Bank,Initial,Current) and entries, and no codes or items.
    ''' </summary>
    Public Sub WriteBanksAndCards(ByVal folder As String, ByVal month As Integer, ByVal banks As String(), ByVal cards As String(), ByVal entries As String())
        Dim lines As New List(Of String) From {"家計簿V" & MajorVersion, "Create = " & Date.Now, "Update = " & Date.Now, CStr(month), "0", CStr(banks.Length)}
        lines.AddRange(banks)
        lines.Add(CStr(cards.Length))
        lines.AddRange(cards)
        lines.AddRange({"0", CStr(entries.Length)})
        lines.AddRange(entries)
        File.WriteAllLines(folder & "\book2026" & Format(month, "00") & ".txt", lines)
    End Sub

    ''' <summary>
    ''' Once the next window is up (a file dialog or a message), runs act on it. A WinForms timer
    ''' keeps ticking inside the modal loop, so the code under test does not block.
    ''' </summary>
    Public Sub OnNextWindow(ByVal act As Action(Of Form))
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               act(Application.OpenForms(Application.OpenForms.Count - 1))
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Once the save dialog is up, types fileName into its name box and then clicks its save
    ''' button (save True) or closes it (save False).
    ''' </summary>
    Public Sub AnswerSaveDialog(ByVal fileName As String, ByVal save As Boolean)
        OnNextWindow(Sub(dialog)
                         dialog.ActiveControl.Text = fileName
                         If save Then
                             DirectCast(dialog.AcceptButton, Button).PerformClick()
                         Else
                             ' Held as the dialog's file name too, where a save that ignored the
                             ' cancel would write.
                             家計簿.My.MyProject.Forms.FormMain.SaveFileDialog1.FileName = fileName
                             dialog.Close()
                         End If
                     End Sub)
    End Sub

    ''' <summary>
    ''' Calls a private method of the thread's FormMain, as its menus and events do.
    ''' </summary>
    Public Sub Run(ByVal name As String, ByVal ParamArray args As Object())
        GetType(家計簿.FormMain).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(家計簿.My.MyProject.Forms.FormMain, args)
    End Sub

    ''' <summary>
    ''' With the main window up and month 1 of the book in folder open, runs the menu handler;
    ''' once its dialog is up, runs act in it and then closes it if act left it open. What act
    ''' threw is thrown here.
    ''' </summary>
    Public Sub FromMenu(ByVal folder As String, ByVal handler As String, ByVal dialog As Form, ByVal act As Action)
        IniFileName = NewFolder() & "\家計簿.ini"
        Dim main As 家計簿.FormMain = 家計簿.My.MyProject.Forms.FormMain
        main.Show()
        main.Timer0.Enabled = False
        Dim thrown As Exception = Nothing
        Try
            Assert.Equal(1, ReadDataFile(folder & "\book.bhk"))
            ToMonth = 1
            Assert.True(ReadMonthlyFile(1, DataFileName(0)))
            MakeTables()
            OnNextWindow(Sub(f)
                             Try
                                 act()
                             Catch ex As Exception
                                 thrown = ex
                             End Try
                             If dialog.Visible Then dialog.Close()
                         End Sub)
            Run(handler, Nothing, EventArgs.Empty)
        Finally
            main.Timer1.Enabled = False
            main.Close()
        End Try
        If thrown IsNot Nothing Then Throw New Exception("the dialog threw", thrown)
    End Sub

    ''' <summary>
    ''' Shows the dialog modally and, once it is up, runs act on the UI thread (for example,
    ''' fill the controls and click OK). Closes the dialog if act left it open.
    ''' </summary>
    Public Function ShowAndDo(ByVal dialog As Form, ByVal act As Action) As DialogResult
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               act()
                               If dialog.Visible Then dialog.Close()
                           End Sub
        t.Start()
        Return dialog.ShowDialog()
    End Function

End Module
