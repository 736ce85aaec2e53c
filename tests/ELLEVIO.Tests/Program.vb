Imports System.IO

''' <summary>
''' Starts the program as it starts itself: a data folder of the tests' own with the shipped
''' database under ETARDB, named by the connection-string file, then Main_Frm shown.
''' </summary>
Public Module Program
    Private Started As Boolean

    Public ReadOnly Property Main As Main_Frm
        Get
            Return Ui.Run(Function() Global.ELLEVIO.My.MyProject.Forms.Main_Frm)
        End Get
    End Property

    ''' <summary>A data folder holding a fresh copy of the shipped database.</summary>
    Public Function NewDataFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "ellevio-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "ETARDB"))
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(Program).Assembly.Location), "ELLEVIO.mdb"), Path.Combine(folder, "ETARDB", "ELLEVIO.mdb"))
        Return folder
    End Function

    Private StartCulture As Globalization.CultureInfo

    ''' <summary>Starts the program once, on a new connected database.</summary>
    Public Sub Start()
        If Started Then Return
        Started = True
        StartCulture = Ui.Run(Function() Threading.Thread.CurrentThread.CurrentCulture)
        Dim local = Path.Combine(Path.GetTempPath(), "ellevio-local-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(local)
        Ui.DataFolder = NewDataFolder()
        Ui.Answer = DialogResult.No
        File.WriteAllText(Path.Combine(local, "ConnString.txt"), Ui.DataFolder & vbNewLine)
        Ui.Run(Sub()
                   GlobalSubs.LocalFolderPath = local
                   Global.ELLEVIO.My.MyProject.Forms.Main_Frm.Show()
               End Sub)
        Ui.Pump()
    End Sub

    ''' <summary>Before each test: the program as a user finds it after the start, with the
    ''' dialogs and windows that an earlier test left open closed.</summary>
    Public Sub Reset()
        Start()
        Ui.OnDialog = Nothing
        Ui.Answer = DialogResult.Yes
        Ui.Run(Sub()
                   For Each f In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                       If f IsNot Main AndAlso f.Name <> "MainC_Frm" AndAlso (f.Modal OrElse f.MdiParent Is Main) Then
                           Try
                               f.Close()
                           Catch
                           End Try
                       End If
                   Next
                   Threading.Thread.CurrentThread.CurrentCulture = StartCulture
               End Sub)
        ' The shipped tax rate, which some tests change on the shared database.
        Data.Execute("update InitialSettings set TaxRate = 0")
        Ui.Run(Sub() InitialSettings.GetInitialSettings())
        Ui.Pump(50)
        Ui.Answer = DialogResult.No
    End Sub

    ''' <summary>Runs work with the program on a fresh copy of the shipped database, then points it
    ''' back at the shared one.</summary>
    Public Sub OnNewDatabase(ByVal work As Action)
        Start()
        Dim before = Ui.Run(Function() GlobalSubs.FolderPath)
        Dim folder = NewDataFolder()
        Ui.Run(Sub() GlobalSubs.FolderPath = folder & "\ETARDB\")
        Try
            work()
        Finally
            Ui.Run(Sub()
                       GlobalSubs.FolderPath = before
                       InitialSettings.GetInitialSettings()
                   End Sub)
        End Try
    End Sub
End Module
