Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' Each test drives Form1 as the program does: shown (Form1_Load runs), clicked, read off its labels.
Public Class FormTests
    Const Pool As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789!$%&*#@?"
    Shared ReadOnly Letters As String() = ("Alfa Bravo Charlie Delta Echo Foxtrot Golf Hotel India Juliett Kilo Lima Mike " &
        "November Oscar Papa Quebec Romeo Sierra Tango Uniform Victor Whiskey X-ray Yankee Zulu").Split(" "c)
    Shared ReadOnly Digits As String() = "Zero One Two Three Four Five Six Seven Eight Nine".Split(" "c)

    ''' <summary>
    ''' Spells a password the same way lblPhonetic must: each character maps to one word and the
    ''' words are joined by single spaces. For example, "x7!" gives "X - ray Seven !", because the
    ''' hyphen in X-ray is padded with spaces and the symbol is kept as it is.
    ''' </summary>
    Private Shared Function Spelled(password As String) As String
        Return String.Join(" ", password.Select(Function(c)
            If Char.IsDigit(c) Then Return Digits(AscW(c) - AscW("0"c))
            If Char.ToUpper(c) >= "A"c AndAlso Char.ToUpper(c) <= "Z"c Then Return Letters(AscW(Char.ToUpper(c)) - AscW("A"c)).Replace("-", " - ")
            Return c.ToString()
        End Function))
    End Function

    ''' <summary>
    ''' The form is shown rather than only built so that Form1_Load runs and draws the first
    ''' password.
    ''' </summary>
    Private Shared Function Shown() As Form1
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub LoadShowsMicrosoftStylePasswordSpelled()
        Using form = Shown()
            Assert.Equal(Spelled(form.lblCode.Text), form.lblPhonetic.Text)
            ' Further draws of the same style, so that a letter outside its sets shows up.
            For i = 1 To 100
                ' The pattern is a capital consonant, a lowercase vowel, a lowercase consonant,
                ' one symbol and five digits. The check runs before each click, so it covers the
                ' password drawn at load and the next 99 draws.
                Assert.Matches("^[BCDFGHJKLMNPQRSTVWXYZ][aeiou][bcdfghjkmnpqrstvwxyz][!£$%+#@][0-9]{5}$", form.lblCode.Text)
                form.btnGenerate.PerformClick()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EachStyleGeneratesItsKindAndTracksIt()
        ' Console output is captured so that the App Center and Analytics lines can be counted
        ' afterwards.
        Dim log As New StringWriter(), console = System.Console.Out
        System.Console.SetOut(log)
        Try
            Using form = Shown()
                For Each length In {12, 16, 24}
                    Dim before = form.lblCode.Text
                    ' Only the selection changes here, with no click, so the asserts below require
                    ' that a new selection regenerates the password.
                    form.ComboBox1.SelectedItem = "Random " & length & " Char"
                    Assert.Equal(length, form.lblCode.Text.Length)
                    Assert.True(form.lblCode.Text.All(Function(c) Pool.Contains(c)), form.lblCode.Text)
                    Assert.NotEqual(before, form.lblCode.Text)
                Next
                Dim last = form.lblCode.Text
                form.btnGenerate.PerformClick()
                Assert.NotEqual(last, form.lblCode.Text)
                Assert.Equal(Spelled(form.lblCode.Text), form.lblPhonetic.Text)
            End Using
        Finally
            ' Output is restored in Finally so that a failed assert doesn't leave later tests
            ' writing into the captured log.
            System.Console.SetOut(console)
        End Try
        Assert.Contains("AppCenter: started Analytics, Crashes", log.ToString())
        ' The log must hold four matches, one for each of the three selections and one for the
        ' click, so the draw at load adds none.
        Assert.Equal(4, Regex.Matches(log.ToString(), "Password Generated").Count)
    End Sub

    <Fact>
    Public Sub SpellsEveryLetterDigitAndSymbol()
        Using form = Shown()
            ' Long draws make it likely that letters, digits and symbols all appear in the
            ' spellings checked below.
            form.ComboBox1.SelectedItem = "Random 24 Char"
            For i = 1 To 20
                form.btnGenerate.PerformClick()
                Assert.Equal(Spelled(form.lblCode.Text), form.lblPhonetic.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CopyPutsThePasswordOnTheClipboard()
        Using form = Shown()
            form.btnCopy.PerformClick()
            Assert.Equal(form.lblCode.Text, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub StyleMatchingNoItemKeepsThePassword()
        Using form = Shown()
            Dim password = form.lblCode.Text, spelling = form.lblPhonetic.Text
            ' This text matches no list item, so the click must leave both labels exactly as they
            ' were.
            form.ComboBox1.Text = "Random 99 Char"
            form.btnGenerate.PerformClick()
            Assert.Equal(password, form.lblCode.Text)
            Assert.Equal(spelling, form.lblPhonetic.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TrayDoubleClickRestoresTheWindow()
        ' The form is never shown, so Form1_Load doesn't run for this test.
        Using form As New Form1()
            form.WindowState = FormWindowState.Minimized
            ' OnMouseDoubleClick isn't public, so reflection calls it to raise the tray icon's
            ' MouseDoubleClick handlers.
            GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).
                Invoke(form.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
            Assert.Equal(FormWindowState.Normal, form.WindowState)
        End Using
    End Sub

    <Fact>
    Public Sub DeployedStartSetsTheAddRemoveProgramsIcon()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AllaNix.exe"), keyPath = "Software\Microsoft\Windows\CurrentVersion\Uninstall\AllaNixTest"
        ' IsNetworkDeployed checks only that this file exists, so an empty manifest makes the
        ' program count as deployed.
        File.WriteAllText(exe & ".manifest", "")
        Using key = Registry.CurrentUser.CreateSubKey(keyPath)
            key.SetValue("DisplayName", "MyProductName")
        End Using
        Dim child = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            ' SetAppWizIcon runs before Form1_Load starts App Center, and a key it leaves open is stored only later.
            Dim started = Threading.Tasks.Task.Run(Function() child.StandardOutput.ReadLine())
            ' If no output line arrives within 30 seconds, Wait returns False and the test fails.
            Assert.True(started.Wait(30000))
            Using key = Registry.CurrentUser.OpenSubKey(keyPath)
                Assert.Equal(Path.Combine(Path.GetDirectoryName(exe), "favicon.ico"), key.GetValue("DisplayIcon"))
            End Using
        Finally
            ' The manifest and the key are removed so that later tests neither count as deployed
            ' nor find this key.
            child.Kill()
            File.Delete(exe & ".manifest")
            Registry.CurrentUser.DeleteSubKeyTree(keyPath)
        End Try
    End Sub
End Class
