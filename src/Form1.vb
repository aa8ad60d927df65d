' Generates a password in one of four formats picked in ComboBox1, shows it in lblCode, and spells
' it out with phonetic words in lblPhonetic. Each generator writes the shared randomString field.
' GeneratePhonetic then reads that field, and the copy button copies it, so a generator must run
' before GeneratePhonetic. Load, the Generate button and a combo change all run the same
' GeneratePassword-then-GeneratePhonetic pair, and App Center records generation and copy events.
' All random choices come from the nested CryptoRandom, which draws unbiased indices from a
' cryptographic byte source.
Imports Microsoft.AppCenter
Imports Microsoft.AppCenter.Analytics
Imports Microsoft.AppCenter.Crashes

Public Class Form1
    ''' <summary>
    ''' Holds the last generated password; it starts empty and is overwritten only by the four
    ''' generators.
    ''' </summary>
    Dim randomString As String = ""
    ''' <summary>
    ''' Rebuilt on each GeneratePhonetic call; keys are single upper-case letters and digits.
    ''' </summary>
    Dim Phonetic As Dictionary(Of String, String)

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Initialize App Center (will start the SDK).
        AppCenter.LogLevel = LogLevel.Verbose
        AppCenter.Start("{Your App Secret}",
                        GetType(Analytics), GetType(Crashes))

        ' Order matters here: GeneratePhonetic spells whatever randomString holds when it runs.
        GeneratePassword()
        GeneratePhonetic()
    End Sub

    Private Sub GenerateMicrosoftPassword()
        Dim consonantsUpper As String = "BCDFGHJKLMNPQRSTVWXYZ"
        Dim vowels As String = "aeiou"
        Dim consonantsLower As String = "bcdfghjkmnpqrstvwxyz"
        Dim numbers As String = "0123456789"
        Dim symbols As String = "!£$%+#@"

        Dim result As New System.Text.StringBuilder()
        Dim r As New CryptoRandom()

        ' Adds one random upper case consonant to the result 
        For index As Integer = 1 To 1
            ' The upper bound of Next is exclusive, so c falls in 0 to 20 for the 21 consonants,
            ' always a valid Chars index.
            Dim c As Integer = r.Next(0, consonantsUpper.Length)
            Dim rando As Char = consonantsUpper.Chars(c)
            result.Append(rando)
        Next

        ' Adds one random vowel to the result 
        For index As Integer = 1 To 1
            Dim v As Integer = r.Next(0, vowels.Length)
            Dim rando As Char = vowels.Chars(v)
            result.Append(rando)
        Next

        ' Adds one random lower case consonant to the result 
        For index As Integer = 1 To 1
            Dim c As Integer = r.Next(0, consonantsLower.Length)
            Dim rando As Char = consonantsLower.Chars(c)
            result.Append(rando)
        Next

        ' Adds one random symbol to the result 
        For index As Integer = 1 To 1
            Dim c As Integer = r.Next(0, symbols.Length)
            Dim rando As Char = symbols.Chars(c)
            result.Append(rando)
        Next

        ' Adds five random numbers to the result 
        For index As Integer = 1 To 5
            Dim n As Integer = r.Next(0, numbers.Length)
            Dim rando As Char = numbers.Chars(n)
            result.Append(rando)
        Next


        ' Show the password 
        randomString = result.ToString
        ' The result is always nine characters in the fixed order consonant, vowel, consonant,
        ' symbol, five digits, for example "Bak$12345".
        lblCode.Text = randomString
    End Sub

    ' Generate the random string Disclaimer: You'd 
    ' be better off with Guids, but this shows it can 
    ' be done with more than numbers. 
    Private Sub GenerateRandom12()
        ' The 70 allowed characters are drawn independently for each of the 12 positions, so
        ' repeats can occur.
        Dim allowableChars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789!$%&*#@?"
        Dim result As New System.Text.StringBuilder()
        Dim rand As New CryptoRandom()

        ' Adds one random character per position to the result

        For stringIndex As Integer = 1 To 12
            Dim charIndex As Integer = rand.Next(0, allowableChars.Length)
            Dim randomChar As Char = allowableChars.Chars(charIndex)
            result.Append(randomChar)
        Next

        ' Show the password
        randomString = result.ToString
        lblCode.Text = randomString
    End Sub

    ''' <summary>
    ''' Same as GenerateRandom12 but with 16 positions.
    ''' </summary>
    Private Sub GenerateRandom16()
        Dim allowableChars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789!$%&*#@?"
        Dim result As New System.Text.StringBuilder()
        Dim rand As New CryptoRandom()

        ' Adds one random character per position to the result

        For stringIndex As Integer = 1 To 16
            Dim charIndex As Integer = rand.Next(0, allowableChars.Length)
            Dim randomChar As Char = allowableChars.Chars(charIndex)
            result.Append(randomChar)
        Next

        ' Show the password
        randomString = result.ToString
        lblCode.Text = randomString
    End Sub

    ''' <summary>
    ''' Same as GenerateRandom12 but with 24 positions.
    ''' </summary>
    Private Sub GenerateRandom24()
        Dim allowableChars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789!$%&*#@?"
        Dim result As New System.Text.StringBuilder()
        Dim rand As New CryptoRandom()

        ' Adds one random character per position to the result

        For stringIndex As Integer = 1 To 24
            Dim charIndex As Integer = rand.Next(0, allowableChars.Length)
            Dim randomChar As Char = allowableChars.Chars(charIndex)
            result.Append(randomChar)
        Next

        ' Show the password
        randomString = result.ToString
        lblCode.Text = randomString
    End Sub

    Private Sub GeneratePhonetic()
        ' Each word is keyed by its first letter, so "X - ray" is filed under X. The 26 letter
        ' keys and 10 digit keys are all distinct, and the dictionary is new on each call, so Add
        ' never meets an existing key.
        Dim arrPhonetic As String() = New String() {"Alfa", "Bravo", "Charlie", "Delta", "Echo", "Foxtrot", "Golf", "Hotel", "India", "Juliett", "Kilo", "Lima", "Mike", "November", "Oscar", "Papa", "Quebec", "Romeo", "Sierra", "Tango", "Uniform", "Victor", "Whiskey", "X - ray", "Yankee", "Zulu"}
        Phonetic = New Dictionary(Of String, String)
        For Each p As String In arrPhonetic
            Phonetic.Add(p.Substring(0, 1), p)
        Next
        Phonetic.Add("1", "One")
        Phonetic.Add("2", "Two")
        Phonetic.Add("3", "Three")
        Phonetic.Add("4", "Four")
        Phonetic.Add("5", "Five")
        Phonetic.Add("6", "Six")
        Phonetic.Add("7", "Seven")
        Phonetic.Add("8", "Eight")
        Phonetic.Add("9", "Nine")
        Phonetic.Add("0", "Zero")

        If Not Phonetic Is Nothing Then
            Dim PhoneticWord As String = String.Empty
            ' Upper-casing lets lowercase letters match the letter keys, so case is lost in the
            ' spoken form. Symbols have no key and pass through as themselves; for example "Bak$1"
            ' becomes "Bravo Alfa Kilo $ One".
            For Each c In randomString.ToUpper()
                If Phonetic.ContainsKey(c) Then
                    PhoneticWord += Phonetic(c) + " "
                Else
                    PhoneticWord += c.ToString + " "
                End If
            Next
            ' Removes the single trailing space left after the last word.
            PhoneticWord = PhoneticWord.Trim()
            lblPhonetic.Text = PhoneticWord
        End If
    End Sub

    ''' <summary>
    ''' Runs the same pair as Load, then logs the event.
    ''' </summary>
    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        GeneratePassword()
        GeneratePhonetic()
        Analytics.TrackEvent("Password Generated")
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' Copies the value last shown in lblCode, since both come from randomString.
        My.Computer.Clipboard.SetText(randomString)
        NotifyIcon1.BalloonTipText = "Password copied to clipboard"
        NotifyIcon1.BalloonTipTitle = "SoltaTo Password Generator"
        NotifyIcon1.ShowBalloonTip(5000)
        Analytics.TrackEvent("Password Copied To Clipboard")
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' Restores the form from the tray icon.
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        GeneratePassword()
        GeneratePhonetic()
        Analytics.TrackEvent("Password Generated")
    End Sub

    Private Sub GeneratePassword()
        ' The text must match a label exactly. Any other text leaves randomString unchanged, so
        ' the previous password, or the initial empty string, is spelled again.
        Select Case ComboBox1.Text
            Case "Microsoft style with symbol"
                GenerateMicrosoftPassword()
            Case "Random 12 Char"
                GenerateRandom12()
            Case "Random 16 Char"
                GenerateRandom16()
            Case "Random 24 Char"
                GenerateRandom24()
        End Select


    End Sub

    ' Random number source backed by a cryptographic generator.
    Private Class CryptoRandom
        Inherits Random

        ''' <summary>
        ''' Shared by every instance, so the per-call New CryptoRandom in the generators does not
        ''' create a new generator each time.
        ''' </summary>
        Private Shared ReadOnly rng As New System.Security.Cryptography.RNGCryptoServiceProvider()

        ''' <summary>
        ''' Returns a value in minValue up to but not including maxValue, drawn uniformly by
        ''' rejection sampling over 32-bit random words.
        ''' </summary>
        Public Overrides Function [Next](minValue As Integer, maxValue As Integer) As Integer
            ' Widening to Long keeps maxValue minus minValue from overflowing Integer.
            Dim range As Long = CLng(maxValue) - minValue
            If range <= 0 Then Return minValue
            Dim buffer(3) As Byte
            ' Limit is the largest multiple of range not above 2^32. For range 21, 2^32 mod 21 is
            ' 4, so the top 4 words are rejected and each remainder 0 to 20 gets equally many
            ' words.
            Dim limit As ULong = 4294967296UL - (4294967296UL Mod CULng(range))
            Dim value As UInteger
            Do
                rng.GetBytes(buffer)
                value = BitConverter.ToUInt32(buffer, 0)
            Loop While value >= limit
            ' The remainder is below range, so the sum stays inside the Integer interval
            ' requested.
            Return CInt(minValue + value Mod range)
        End Function
    End Class
End Class
