' Embeds one library-import page at a time inside PanelChildForm and switches between pages from
' toolbar buttons. Loading first refuses the SQL mode. It then repeats the StartImport dialog
' until ValidatePathCheck holds, copies the chosen source folder into TxtDataPath and clicks the
' symbols button. Every page button closes the current ChildForm and runs ValidatePath, which
' checks the source library layout and fills the shared DestinationDataPath, SourceDataPath and
' SourceSymbolLibraryPath; only then does it build, dock and show the new page and highlight its
' button. The home item closes the page and shows the path controls again, and the help item opens
' a link read from another program's configuration file.
Imports System.Resources
Imports VestLocalization.ResManager
Imports System.Configuration
Imports System.IO

Public Class FMigrateData
    ''' <summary>
    ''' Win32 shell call through the ANSI entry point, so strings are marshalled as ANSI. Passing
    ''' Nothing for hWnd gives 0, so the call has no owner window. It opens a file or link with its
    ''' default handler.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Const SW_SHOWNORMAL As Short = 1
    ''' <summary>
    ''' The page currently hosted in PanelChildForm. Each page button closes it before replacing it,
    ''' and the home item clears it once it is no longer visible.
    ''' </summary>
    Private WithEvents ChildForm As Form
    ''' <summary>
    ''' Handed only to UpdateLibrary.SetResourceManager; every other lookup in this form goes
    ''' through oresmanager instead.
    ''' </summary>
    Dim resManager As New VestLocalization.ResManager
    ''' <summary>
    ''' Set to the same form as ChildForm whenever a page is opened.
    ''' </summary>
    Private WithEvents mainActiveWindow As Form
    ''' <summary>
    ''' Filled by GetWebsiteLinkFromConfigurationFile; strOnlineHelp is what the help item opens.
    ''' </summary>
    Dim strOnlineHelp As String
    Dim strContactUS As String, strWhatNew As String

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the controls it localizes already exist; it is given
        ' the form's control collection and caption.
        oresmanager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Private Sub FMigrateData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If reading the flag throws, the empty handler lets loading continue as if the SQL mode
        ' were off. Exit Sub after Me.Close keeps the remaining setup from running.
        Try
            'This feature is not compatible with SQLLibrary 
            If PublicModule_New.oUtility.UseSQLLibrary = True Then
                MsgBox("This feature is not compatible with SQL Database.")
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception

        End Try

        ' The same dialog instance is shown again after each non-cancel exit until
        ' ValidatePathCheck is True. Cancel closes this form and skips all setup below, so no page
        ' is opened.
        Dim form As New StartImport
        Do
            If form.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.Close()
                Exit Sub
            End If
        Loop Until ValidatePathCheck

        ' ValidatePath writes DestinationDataPath again on every page switch, from the same
        ' source.
        DestinationDataPath = PublicModule_New.oUtility.DataPath
        TxtDestLibrarylbl.Text = DestinationDataPath

        ' Must run before the PerformClick below, because ValidatePath reads TxtDataPath; with an
        ' empty box the first page would stop at the blank-path message.
        TxtDataPath.Text = form.TxtBoxSourceLibraryPath.Text

        TsbhomeToolStripMenuItem.Visible = False

        LblTsbSourceDataPath.Text = form.TxtBoxSourceLibraryPath.Text
        Dim newLocation As String = PublicModule_New.oUtility.DataPath
        ' Replace removes every "\Data" (under Mono "/Data") in the path, case-sensitively, not only
        ' the last one. For example, C:\Lib\Data becomes C:\Lib.
        Dim destination As String = Replace(newLocation, Path.DirectorySeparatorChar & "Data", String.Empty)
        LblTsbDestinationDataPath.Text = destination


        form = Nothing
        ' Opens the symbols page through its click handler, which also runs ValidatePath and fills
        ' the source paths the pages rely on.
        TsbSymbols.PerformClick()

        ' Hidden here again because the symbols handler hides these controls only when validation
        ' passes.
        TxtDataPath.Visible = False
        TxtDestLibrarylbl.Visible = False
        BtnBrowseMain.Visible = False

        LblTsbDestinationDataPath.Font = New Font(LblTsbDestinationDataPath.Font, FontStyle.Italic)
        LblTsbDestinationLibrary.Font = New Font(LblTsbDestinationLibrary.Font, FontStyle.Italic)
        LblTsbSourceDataPath.Font = New Font(LblTsbSourceDataPath.Font, FontStyle.Italic)
        LblTsbSourceLibrary.Font = New Font(LblTsbSourceLibrary.Font, FontStyle.Italic)

        Dim sourceLibrary_tooltip As ToolTip = New ToolTip()
        Dim destinationLibrary_tooltip As ToolTip = New ToolTip()

        ' A path longer than 65 characters is cut to its first 62 characters plus "...", 65 in
        ' total, and the full path goes to a tooltip. For example, an 80-character path shows its
        ' first 62 characters, while one of exactly 65 stays whole.
        If LblTsbDestinationDataPath.Text.Length > 65 Then
            Dim longText As String = LblTsbDestinationDataPath.Text
            Dim shortText As String = LblTsbDestinationDataPath.Text.Substring(0, 62)
            shortText += "..."
            LblTsbDestinationDataPath.Text = shortText
            destinationLibrary_tooltip.SetToolTip(LblTsbDestinationDataPath, longText)
        End If

        ' Same rule with a 53-character limit, keeping 50 characters plus "...".
        If LblTsbSourceDataPath.Text.Length > 53 Then
            Dim longText As String = LblTsbSourceDataPath.Text
            Dim shortText As String = LblTsbSourceDataPath.Text.Substring(0, 50)
            shortText += "..."
            LblTsbSourceDataPath.Text = shortText
            sourceLibrary_tooltip.SetToolTip(LblTsbSourceDataPath, longText)
        End If

        Label3.Visible = False
        Label2.Visible = False

        TsbhelpToolStripMenuItem.ToolTipText = "Help"

    End Sub

    ''' <summary>
    ''' Writes the text to both the strip label and Statuslbl and makes Statuslbl visible; nothing
    ''' in this form hides it again.
    ''' </summary>
    Public Sub SetStatusText(ByVal Str As String)
        ToolStripStatusLabel1.Text = Str
        Me.Statuslbl.Text = Str
        Me.Statuslbl.Visible = True

    End Sub

    ''' <summary>
    ''' Centres the home-screen controls in PanelChildForm. The / operator gives a Double that is
    ''' rounded back to whole pixels on assignment. For a 1000 by 600 panel, Label3.Top is 250 and
    ''' Label2.Top is 287, both with Left 100. TxtDataPath.Top is 248 and TxtDestLibrarylbl.Top is
    ''' 285, each 2 pixels above its label.
    ''' </summary>
    Public Sub LabelsLocation()
        Label2.Top = (Me.PanelChildForm.Height / 2) - 15 + 2
        Label2.Left = (Me.PanelChildForm.Width / 2) - 400
        Label3.Top = (Me.PanelChildForm.Height / 2) - 52 + 2
        Label3.Left = (Me.PanelChildForm.Width / 2) - 400
        TxtDataPath.Top = (Me.PanelChildForm.Height / 2) - 52
        ' Both text boxes start at the centre minus 370 plus Label2.Width, so a wider label pushes
        ' them right together.
        TxtDataPath.Left = (Me.PanelChildForm.Width / 2) - 350 + (Label2.Width) - 20
        TxtDestLibrarylbl.Top = (Me.PanelChildForm.Height / 2) - 15
        TxtDestLibrarylbl.Left = (Me.PanelChildForm.Width / 2) - 350 + (Label2.Width) - 20
        BtnBrowseMain.Top = (Me.PanelChildForm.Height / 2) - 53
        ' This works out to TxtDataPath.Left + TxtDataPath.Width + 20, a 20-pixel gap to the right
        ' of the path box, and the button sits one pixel higher than the box.
        BtnBrowseMain.Left = (Me.PanelChildForm.Width / 2) - 350 + (Label2.Width) + TxtDataPath.Width + 20 - 20
    End Sub

    ''' <summary>
    ''' Hides the form first because ShowDialog refuses a form that is already visible. The caption
    ''' is set before the modal call, and Visible is set back to True only after the dialog closes.
    ''' </summary>
    Private Sub ShowChildForm(ByVal FormCaption As String)
        ChildForm.MaximizeBox = False
        ChildForm.Visible = False
        ChildForm.WindowState = FormWindowState.Maximized
        ChildForm.Text = FormCaption
        ChildForm.ShowDialog()
        ChildForm.Visible = True
    End Sub

    ''' <summary>
    ''' Checks the trimmed TxtDataPath in a fixed order and stops at the first failure. Each failure
    ''' shows its own message, focuses the box and returns False. The order is: not blank, folder
    ''' exists, Data subfolder, Data\HyDrawData.mdb, Symbol Library subfolder. For "C:\Lib", success
    ''' needs C:\Lib\Data\HyDrawData.mdb and C:\Lib\Symbol Library.
    ''' </summary>
    Private Function ValidatePath() As Boolean
        Dim LibraryPath As String = TxtDataPath.Text.Trim
        ' Set before any check so every message box below uses this caption.
        DialogCaption = oresmanager.GetString("HyDrawImportLibrary")

        If TxtDataPath.Text.Trim = String.Empty Then
            MsgBox(oresmanager.GetString("LibraryPathIsBlank"), , DialogCaption)
            TxtDataPath.Focus()
            Return False
        ElseIf Directory.Exists(TxtDataPath.Text.Trim) = False Then
            MsgBox(oresmanager.GetString("LibraryDoesNotExist"), , DialogCaption)
            TxtDataPath.Focus()
            Return False
        ElseIf Directory.Exists(TxtDataPath.Text.Trim & "\Data") = False Then
            MsgBox(oresmanager.GetString("LibraryDataFolderDoesNotExist"), , DialogCaption)
            TxtDataPath.Focus()
            Return False
        ElseIf File.Exists(TxtDataPath.Text.Trim & "\Data\HyDrawData.mdb") = False Then
            MsgBox(oresmanager.GetString("InvalidDataLibraryFolderDataFileDoesNotExist"), , DialogCaption)
            TxtDataPath.Focus()
            Return False
        ElseIf Directory.Exists(TxtDataPath.Text.Trim & "\Symbol Library") = False Then
            MsgBox(oresmanager.GetString("LibrarySymbolLibraryDoesNotExist"), , DialogCaption)
            TxtDataPath.Focus()
            Return False
        Else
            ' Only a full pass writes the shared paths, so after a failure they keep the values
            ' from the last successful check. SetDataPath gets the Data folder, not the library
            ' root.
            DestinationDataPath = PublicModule_New.oUtility.DataPath
            SourceDataPath = TxtDataPath.Text.Trim & "\Data"
            FAssignComponentType.SetDataPath(SourceDataPath)
            SourceSymbolLibraryPath = TxtDataPath.Text.Trim & "\Symbol Library"
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds the manual's path under the Help folder beside this executable and asks the shell to
    ''' open it with the default handler for .pdf files. The returned code is not checked, so a
    ''' missing file gives no message here.
    ''' </summary>
    Private Sub tsbutHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim HelpFilePath As String
        HelpFilePath = My.Application.Info.DirectoryPath & "\Help\HyDraw Import Library User Manual.pdf"
        Dim result = ShellExecute(Nothing, "open", HelpFilePath, "", "", SW_SHOWNORMAL)
    End Sub

    ''' <summary>
    ''' Unlike the other page handlers, all its steps sit inside a Try with an empty Catch, so any
    ''' failure leaves the form as far as it got with no message. This handler also leaves the
    ''' progress bar as it is.
    ''' </summary>
    Private Sub TsbSymbols_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbSymbols.Click
        Try
            Me.TsbhomeToolStripMenuItem.Enabled = True
            ' The old page is closed before validation, so after a failed check it is gone and
            ' nothing replaces it.
            If Not ChildForm Is Nothing Then ChildForm.Close()
            If Me.ValidatePath() = True Then
                PanelChildForm.Visible = True
                ' SetResourceManager is called on the type before the instance exists. The
                ' constructor then gets the untrimmed box text and the SourceSymbolLibraryPath
                ' that ValidatePath just set.
                UpdateLibrary.SetResourceManager(Me.resManager)
                ChildForm = New UpdateLibrary(Me.TxtDataPath.Text, SourceSymbolLibraryPath)
                ChildForm.WindowState = FormWindowState.Maximized
                ChildForm.IsMdiContainer = False
                ' TopLevel must be False before Controls.Add, since Windows Forms rejects adding a
                ' top-level form to another control.
                ChildForm.TopLevel = False
                Me.PanelChildForm.Controls.Add(ChildForm)
                ChildForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                ' Copies the panel's own Dock value, so the page fills the panel only if the panel
                ' itself is docked Fill.
                ChildForm.Dock = Me.PanelChildForm.Dock
                ' Each handler sets all seven buttons, so exactly one shows this highlight colour
                ' and the rest show InactiveBorder.
                Me.TsbSymbols.BackColor = Color.FromArgb(144, 199, 245)
                Me.TsbComponents.BackColor = System.Drawing.SystemColors.InactiveBorder
                Me.TsbCADFiles.BackColor = System.Drawing.SystemColors.InactiveBorder
                Me.TsbAccessories.BackColor = System.Drawing.SystemColors.InactiveBorder
                Me.TsbDocuments.BackColor = System.Drawing.SystemColors.InactiveBorder
                Me.TsbExternalPort.BackColor = System.Drawing.SystemColors.InactiveBorder
                Me.TsbConnection.BackColor = System.Drawing.SystemColors.InactiveBorder
                Label3.Visible = False
                Label2.Visible = False
                TxtDataPath.Visible = False
                TxtDestLibrarylbl.Visible = False
                BtnBrowseMain.Visible = False
                ' A fresh oresmanager is created on every switch, before the caption is read.
                oresmanager = New VestLocalization.ResManager
                Me.Text = oresmanager.GetString("HydrawImportLibrarySymbols")
                MenuStrip2.Visible = True
                Me.mainActiveWindow = Me.ChildForm
                ChildForm.Show()
                ChildForm.WindowState = FormWindowState.Maximized
            Else
                Exit Sub
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shared helper that embeds any form in a PictureBox. TopLevel is cleared first so
    ''' Controls.Add accepts the form, which is then maximized, frameless and visible.
    ''' </summary>
    Private Shared Sub DockFormToPanel(ByVal panel As PictureBox,
             ByVal frm As Form)
        frm.TopLevel = False
        frm.WindowState = FormWindowState.Maximized
        frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        frm.Visible = True
        panel.Controls.Add(frm)
    End Sub

    ''' <summary>
    ''' Follows the symbols handler's steps without its Try and hides the progress bar first. The
    ''' accessories, documents, CAD files, external port and connection handlers below repeat this
    ''' sequence, differing only in the page class, the highlighted button and the caption.
    ''' </summary>
    Private Sub TsbComponents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbComponents.Click
        ToolStripProgressBar1.Visible = False
        Me.TsbhomeToolStripMenuItem.Enabled = True
        If Not ChildForm Is Nothing Then ChildForm.Close()
        If Me.ValidatePath() = True Then
            ChildForm = New FModelData()
            ChildForm.WindowState = FormWindowState.Maximized
            PanelChildForm.Visible = True
            ChildForm.IsMdiContainer = False
            ChildForm.TopLevel = False
            Me.PanelChildForm.Controls.Add(ChildForm)
            ChildForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            ChildForm.Dock = Me.PanelChildForm.Dock
            Me.TsbComponents.BackColor = Color.FromArgb(144, 199, 245)
            Me.TsbSymbols.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbCADFiles.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbAccessories.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbDocuments.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbExternalPort.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbConnection.BackColor = System.Drawing.SystemColors.InactiveBorder
            Label3.Visible = False
            Label2.Visible = False
            TxtDataPath.Visible = False
            TxtDestLibrarylbl.Visible = False
            BtnBrowseMain.Visible = False
            MenuStrip2.Visible = True
            oresmanager = New VestLocalization.ResManager
            Me.Text = oresmanager.GetString("HydrawImportLibraryComponents")
            Me.mainActiveWindow = Me.ChildForm
            ChildForm.Show()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TsbAccessories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbAccessories.Click
        ToolStripProgressBar1.Visible = False
        Me.TsbhomeToolStripMenuItem.Enabled = True
        If Not ChildForm Is Nothing Then ChildForm.Close()
        If Me.ValidatePath() = True Then
            ChildForm = New FAccssories()
            ChildForm.WindowState = FormWindowState.Maximized
            PanelChildForm.Visible = True
            ChildForm.IsMdiContainer = False
            ChildForm.TopLevel = False
            Me.PanelChildForm.Controls.Add(ChildForm)
            ChildForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            ChildForm.Dock = Me.PanelChildForm.Dock
            Me.TsbAccessories.BackColor = Color.FromArgb(144, 199, 245)
            Me.TsbSymbols.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbCADFiles.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbComponents.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbDocuments.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbExternalPort.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbConnection.BackColor = System.Drawing.SystemColors.InactiveBorder
            Label3.Visible = False
            Label2.Visible = False
            TxtDataPath.Visible = False
            TxtDestLibrarylbl.Visible = False
            BtnBrowseMain.Visible = False
            oresmanager = New VestLocalization.ResManager
            Me.Text = oresmanager.GetString("HydrawImportLibraryAccessories")
            MenuStrip2.Visible = True
            Me.mainActiveWindow = Me.ChildForm
            ChildForm.Show()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TsbDocuments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbDocuments.Click
        ToolStripProgressBar1.Visible = False
        Me.TsbhomeToolStripMenuItem.Enabled = True
        If Not ChildForm Is Nothing Then ChildForm.Close()
        If Me.ValidatePath() = True Then
            ChildForm = New FDocuments()
            ChildForm.WindowState = FormWindowState.Maximized
            PanelChildForm.Visible = True
            ChildForm.IsMdiContainer = False
            ChildForm.TopLevel = False
            Me.PanelChildForm.Controls.Add(ChildForm)
            ChildForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            ChildForm.Dock = Me.PanelChildForm.Dock
            Me.TsbDocuments.BackColor = Color.FromArgb(144, 199, 245)
            Me.TsbSymbols.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbCADFiles.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbComponents.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbAccessories.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbExternalPort.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbConnection.BackColor = System.Drawing.SystemColors.InactiveBorder
            Label3.Visible = False
            Label2.Visible = False
            TxtDataPath.Visible = False
            TxtDestLibrarylbl.Visible = False
            BtnBrowseMain.Visible = False
            oresmanager = New VestLocalization.ResManager

            Me.Text = oresmanager.GetString("HydrawImportLibraryDocuments")

            MenuStrip2.Visible = True
            Me.mainActiveWindow = Me.ChildForm
            ChildForm.Show()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TsbCADFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbCADFiles.Click
        ToolStripProgressBar1.Visible = False
        Me.TsbhomeToolStripMenuItem.Enabled = True
        If Not ChildForm Is Nothing Then ChildForm.Close()
        If Me.ValidatePath() = True Then
            ChildForm = New FCADFiles()
            ChildForm.WindowState = FormWindowState.Maximized
            PanelChildForm.Visible = True
            ChildForm.IsMdiContainer = False
            ChildForm.TopLevel = False
            Me.PanelChildForm.Controls.Add(ChildForm)
            ChildForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            ChildForm.Dock = Me.PanelChildForm.Dock
            Me.TsbCADFiles.BackColor = Color.FromArgb(144, 199, 245)
            Me.TsbSymbols.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbDocuments.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbComponents.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbAccessories.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbExternalPort.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbConnection.BackColor = System.Drawing.SystemColors.InactiveBorder
            Label3.Visible = False
            Label2.Visible = False
            TxtDataPath.Visible = False
            TxtDestLibrarylbl.Visible = False
            BtnBrowseMain.Visible = False

            oresmanager = New VestLocalization.ResManager
            Me.Text = oresmanager.GetString("HydrawImportLibraryCadFiles")

            MenuStrip2.Visible = True
            Me.mainActiveWindow = Me.ChildForm
            ChildForm.Show()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TsbExternalPort_Click(sender As Object, e As EventArgs) Handles TsbExternalPort.Click
        ToolStripProgressBar1.Visible = False
        Me.TsbhomeToolStripMenuItem.Enabled = True
        If Not ChildForm Is Nothing Then ChildForm.Close()
        If Me.ValidatePath() = True Then
            ChildForm = New FExternalPorts()
            ChildForm.WindowState = FormWindowState.Maximized
            PanelChildForm.Visible = True
            ChildForm.IsMdiContainer = False
            ChildForm.TopLevel = False
            Me.PanelChildForm.Controls.Add(ChildForm)
            ChildForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            ChildForm.Dock = Me.PanelChildForm.Dock
            Me.TsbCADFiles.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbSymbols.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbDocuments.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbComponents.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbAccessories.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbExternalPort.BackColor = Color.FromArgb(144, 199, 245)
            Me.TsbConnection.BackColor = System.Drawing.SystemColors.InactiveBorder
            Label3.Visible = False
            Label2.Visible = False
            TxtDataPath.Visible = False
            TxtDestLibrarylbl.Visible = False
            BtnBrowseMain.Visible = False

            oresmanager = New VestLocalization.ResManager
            ' The caption is the general import caption joined to the button's own text with " - "
            ' rather than a key of its own; the connection handler does the same.
            Me.Text = oresmanager.GetString("HyDrawImportLibrary") & " - " & TsbExternalPort.Text

            MenuStrip2.Visible = True
            Me.mainActiveWindow = Me.ChildForm
            ChildForm.Show()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TsbConnection_Click(sender As Object, e As EventArgs) Handles TsbConnection.Click
        ToolStripProgressBar1.Visible = False
        Me.TsbhomeToolStripMenuItem.Enabled = True
        If Not ChildForm Is Nothing Then ChildForm.Close()
        If Me.ValidatePath() = True Then
            ChildForm = New FConnections()
            ChildForm.WindowState = FormWindowState.Maximized
            PanelChildForm.Visible = True
            ChildForm.IsMdiContainer = False
            ChildForm.TopLevel = False
            Me.PanelChildForm.Controls.Add(ChildForm)
            ChildForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            ChildForm.Dock = Me.PanelChildForm.Dock
            Me.TsbCADFiles.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbSymbols.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbDocuments.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbComponents.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbAccessories.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbExternalPort.BackColor = System.Drawing.SystemColors.InactiveBorder
            Me.TsbConnection.BackColor = Color.FromArgb(144, 199, 245)
            Label3.Visible = False
            Label2.Visible = False
            TxtDataPath.Visible = False
            TxtDestLibrarylbl.Visible = False
            BtnBrowseMain.Visible = False

            oresmanager = New VestLocalization.ResManager
            Me.Text = oresmanager.GetString("HyDrawImportLibrary") & " - " & TsbConnection.Text

            MenuStrip2.Visible = True
            Me.mainActiveWindow = Me.ChildForm
            ChildForm.Show()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Resize re-centres the home-screen controls through LabelsLocation. An open page has its
    ''' WindowState cycled through Minimized so that it is maximized again against the panel's new
    ''' size.
    ''' </summary>
    Private Sub FMigrateData_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        LabelsLocation()
        If Not ChildForm Is Nothing Then
            ChildForm.WindowState = FormWindowState.Minimized
            ChildForm.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' A failure while closing is swallowed. ChildForm is cleared only if the page is then hidden;
    ''' otherwise it stays referenced, and the next page button closes it again.
    ''' </summary>
    Private Sub TsbhomeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbhomeToolStripMenuItem.Click
        If Not ChildForm Is Nothing Then
            Try
                ChildForm.Close()
                If ChildForm.Visible = False Then ChildForm = Nothing
            Catch ex As Exception
            End Try
        End If

        Label3.Visible = True
        Label2.Visible = True
        TxtDataPath.Visible = True
        TxtDestLibrarylbl.Visible = True
        BtnBrowseMain.Visible = True
        Me.ToolStrip1.Visible = True
        ' The home item stays disabled until a page button enables it again.
        Me.TsbhomeToolStripMenuItem.Enabled = False
    End Sub

    Private Sub TsbhelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbhelpToolStripMenuItem.Click
        ' The result is ignored. If reading fails, strOnlineHelp keeps its earlier value; while it
        ' is Nothing, ShellExecute would open nothing and is not called.
        GetWebsiteLinkFromConfigurationFile()
        If Not strOnlineHelp Is Nothing Then
            Dim result = ShellExecute(Nothing, "open", strOnlineHelp, "", "", SW_SHOWNORMAL)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only if the other program's config file exists and all three keys were read. On
    ''' False the fields keep their earlier values, apart from any key read before a failure.
    ''' </summary>
    Private Function GetWebsiteLinkFromConfigurationFile() As Boolean
        Dim configFile As String = ""
        Dim executablepath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' Swaps this executable's file name for the library manager's. Replace is case-sensitive,
        ' so a renamed or differently cased file leaves the path unchanged, and this program's own
        ' config is read.
        executablepath = executablepath.Replace("HyDrawDataMigration.exe", "HyDraw Library Manager 2021.exe")
        configFile = executablepath + ".config"
        If Not File.Exists(configFile) Then
            Return False
        Else
            Try
                ' Throws when the executable is missing next to this program.
                Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(executablepath)
                ' Settings.Item returns Nothing for a missing key, so .Value throws and the catch
                ' returns False. For example, if ContactLink is missing, strOnlineHelp is already
                ' updated while the other two keep their old values.
                strOnlineHelp = config.AppSettings.Settings.Item("HelpLink").Value
                strContactUS = config.AppSettings.Settings.Item("ContactLink").Value
                strWhatNew = config.AppSettings.Settings.Item("WhatsNewLink").Value
            Catch ex As Exception
                Return False
            End Try
            Return True
        End If
    End Function

End Class
