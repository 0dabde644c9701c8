''' <summary>
''' Finds update parameter files in an update folder beside the running program and launches an
''' external updater once for each line in those files. The constructor scans the folder into
''' pConfigs. start then runs a single configuration directly, or, when there are several, shows a
''' modal dialog in which the user ticks the ones to run. For each chosen file, Startupdate writes a
''' batch script in which every line calls the updater with a parameter line whose placeholders
''' ReplacePlaceHolder has filled from the public properties. Those properties must therefore be set
''' before start is called.
''' </summary>
Public Class TORTERIOUpdate
    Private pAppPath As String
    Private pUpdatePath As String
    ''' <summary>
    ''' Holds the full paths of matching parameter files. It always keeps at least one slot, and an
    ''' unfilled slot is Nothing.
    ''' </summary>
    Private pConfigs(0) As String
    Private pConfigFilename As String
    Private pDatapath As String
    Private pUsername As String
    Private pPassword As String
    Private pAppname As String
    Private pVersion As String

    ''' <summary>
    ''' Default value substituted for %COSTUMER% unless Costumer is set.
    ''' </summary>
    Private pCostumer As String = "OOE_ALL"

    Public Property version As String
        Get
            Return pVersion
        End Get
        Set(value As String)
            pVersion = value
        End Set
    End Property

    Public Property Appname As String
        Get
            Return pAppname
        End Get
        Set(value As String)
            pAppname = value
        End Set
    End Property

    Public Property DataPath As String
        Get
            Return pDatapath
        End Get
        Set(value As String)
            pDatapath = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return pPassword
        End Get
        Set(value As String)
            pPassword = value
        End Set
    End Property

    Public Property Username As String
        Get
            Return pUsername
        End Get
        Set(value As String)
            pUsername = value
        End Set
    End Property

    Public Property ConfigFilename As String
        Get
            Return pConfigFilename
        End Get
        Set(value As String)
            pConfigFilename = value
        End Set
    End Property

    Public Property AppPath As String
        Get
            Return pAppPath
        End Get
        Set(value As String)
            pAppPath = value
        End Set
    End Property

    ''' <summary>
    ''' Counts slots, not files found: with no match the single empty slot still gives 1, and with
    ''' three matches it gives 3.
    ''' </summary>
    Public ReadOnly Property ConfigCount As Int64
        Get
            Return pConfigs.Length
        End Get
    End Property

    Public Property Updatepath As String
        Get
            Return pUpdatePath
        End Get
        Set(value As String)
            pUpdatePath = value
        End Set
    End Property

    Public Property Costumer As String
        Get
            Return pCostumer
        End Get
        Set(value As String)
            pCostumer = value
        End Set
    End Property

    Public Sub New()
        ' StartupPath has no trailing backslash, so one is added before the folder name, e.g.
        ' "C:\App" gives "C:\App\TORTERIOUpdate\".
        pUpdatePath = Windows.Forms.Application.StartupPath & "\TORTERIOUpdate\"
        ' A Like pattern tested against the whole path, so the leading * also swallows the folder
        ' part.
        pConfigFilename = "*_TORTERIOUpdateParam.txt"
        ' A missing update folder leaves no configurations. Changing
        ' Updatepath or ConfigFilename later needs another scan.
        read_UpdateConfigs()
    End Sub
    Public Sub read_UpdateConfigs()
        ' ReDim without Preserve discards the previous list, so results of an earlier scan never
        ' remain.
        ReDim pConfigs(0)
        If Not System.IO.Directory.Exists(pUpdatePath) Then Exit Sub
        Dim Files = System.IO.Directory.GetFiles(pUpdatePath)
        Dim Config As String
        For Each File In Files
            Config = File
            ' The match runs on the full path and ignores case, e.g.
            ' "C:\App\TORTERIOUpdate\abc_torterioupdateparam.txt" matches.
            If UCase(Config) Like UCase(pConfigFilename) Then
                ' The first match fills the initial slot. Each later match grows the array by one.
                ' Each scan starts again from a single empty slot.
                If pConfigs(pConfigs.Length - 1) IsNot Nothing Then
                    ' Using the current Length as the new upper bound adds exactly one slot, e.g.
                    ' length 2 becomes 3.
                    ReDim Preserve pConfigs(pConfigs.Length)
                End If
                pConfigs(pConfigs.Length - 1) = Config
            End If
        Next
    End Sub

    Public Sub start()
        ' A Nothing first slot means the scan found no matching file.
        If pConfigs.Length = 0 OrElse pConfigs(0) Is Nothing Then
            MsgBox("Keine Konfigurationsdateien für Update gefunden!", MsgBoxStyle.Critical)
        ElseIf pConfigs.Length = 1 Then
            Startupdate(pConfigs(0))
        ElseIf pConfigs.Length > 1 Then
            ' The user may untick every box, in which case the loop runs no update at all.
            Dim Configarray = ChooseUpdateConfig(pConfigs)
            For Each Configpath As String In Configarray
                Startupdate(Configpath)
            Next

        End If

    End Sub

    Private Sub Startupdate(ParameterFile As String)

        ' Without the updater executable in the update folder, the call does nothing and reports
        ' nothing.
        If IO.File.Exists(IO.Path.Combine(pUpdatePath, "TORTERIO_Update.exe")) Then
            Dim batch() As String = System.IO.File.ReadAllLines(ParameterFile)
            ' The batch is named after the parameter file, e.g. "abc_TORTERIOUpdateParam.txt"
            ' gives "Update_abc_TORTERIOUpdateParam.bat" in the update folder.
            Dim batch_path As String = IO.Path.Combine(pUpdatePath, "Update_" & IO.Path.GetFileNameWithoutExtension(ParameterFile) & ".bat")
            Dim updater_path As String = IO.Path.Combine(pUpdatePath, "TORTERIO_Update.exe")
            Dim Batchscript As String = ""
            For Each Line As String In batch
                ' Each parameter line becomes one updater call, e.g. "%APPNAME% %VERSION%" with
                ' Appname "X" and version "2" gives """...\TORTERIO_Update.exe"" X 2".
                Batchscript = Batchscript & """" & updater_path & """ " & ReplacePlaceHolder(Line) & vbNewLine
            Next
            ' The final line is the cmd idiom by which a batch file deletes itself once its
            ' updater calls have run.
            Batchscript = Batchscript & "(goto) 2>nul & del ""%~f0""" & vbNewLine
            If IO.File.Exists(batch_path) Then IO.File.Delete(batch_path)
            IO.File.WriteAllText(batch_path, Batchscript)
            ' The batch runs in its own process and is not awaited, so with several chosen
            ' configurations their batches start one right after another.
            Process.Start(batch_path)
        End If
    End Sub

    ''' <summary>
    ''' String.Replace is case-sensitive, so placeholders must match exactly, e.g. %Pass% and not
    ''' %PASS%. An unset property is Nothing, and replacing with Nothing removes the placeholder.
    ''' Replacements run in the order written, so inserted text containing a later placeholder gets
    ''' replaced too. %EXENAME% takes the part of the executable path after its last backslash, e.g.
    ''' "C:\App\Prog.exe" gives "Prog.exe".
    ''' </summary>
    Private Function ReplacePlaceHolder(str As String) As String
        Return str.Replace("%DATAPATH%", DataPath) _
            .Replace("%APPPATH%", pAppPath) _
            .Replace("%Pass%", pPassword) _
            .Replace("%User%", Username) _
            .Replace("%APPNAME%", pAppname) _
            .Replace("%EXENAME%", Windows.Forms.Application.ExecutablePath.Substring(Windows.Forms.Application.ExecutablePath.LastIndexOf("\") + 1)) _
            .Replace("%VERSION%", pVersion) _
            .Replace("%COSTUMER%", pCostumer)

    End Function

    ''' <summary>
    ''' Builds a modal checklist form at run time with one pre-ticked box per configuration path,
    ''' and returns the paths still ticked when OK is pressed.
    ''' </summary>
    Private Function ChooseUpdateConfig(configs() As String) As String()

        Dim myForm = New Form
        Dim myButton = New Button
        Dim configname As String
        Dim CheckList As New List(Of CheckBox)

        myForm.Text = "Gewünschtes Update wählen"
        myForm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        ' With no control box there is no title-bar close button, leaving OK as the visible way to
        ' close the dialog.
        myForm.ControlBox = False

        For Each configname In configs
            Dim Check As New CheckBox
            Check.Text = configname
            ' Each box sits 21 pixels below the previous one, based on the controls already added:
            ' the first at y 21, the second at 42.
            Check.Location = New Point(12, 21 * (myForm.Controls.Count + 1))
            Check.Checked = True
            Check.Parent = myForm
            CheckList.Add(Check)
        Next

        myButton.Text = "OK"
        myButton.Height = 23
        myButton.Width = 40
        myButton.Parent = myForm
        myForm.Width = 250
        ' Count now includes the button, so with two configurations Count is 3 and the height is
        ' 105, leaving room for the button row.
        myForm.Height = 21 * (myForm.Controls.Count + 2)
        ' Places the button at the bottom right of the client area with a 4 pixel margin.
        myButton.Left = myForm.ClientSize.Width - myButton.Width - 4
        myButton.Top = myForm.ClientSize.Height - myButton.Height - 4
        AddHandler myButton.Click, AddressOf cmdOK_Close_Click


        ' Hiding the form in cmdOK_Close_Click ends ShowDialog; the boxes are read afterwards and
        ' the form is disposed only after that.
        myForm.ShowDialog()
        Dim ReturnList As New List(Of String)
        For Each item As CheckBox In CheckList
            If item.Checked = True Then
                ReturnList.Add(item.Text)
            End If
        Next

        myForm.Dispose()
        Return ReturnList.ToArray

    End Function
    Private Sub cmdOK_Close_Click(sender As Object, e As EventArgs)
        ' The button's parent is the dialog form, so hiding it ends the modal loop in
        ' ChooseUpdateConfig.
        CType(sender, Button).Parent.Hide()
    End Sub
End Class
