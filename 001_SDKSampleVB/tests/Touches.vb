Imports System.Reflection

''' <summary>
''' Touches for the scanner stand-in, written as PGM files into the folder FINGER_SENSOR_DIR
''' names, and helpers that answer the program's dialogs and read what the device was told.
''' </summary>
Module Touches
    Private Const Width As Integer = 288
    Private Const Height As Integer = 352

    Private Declare Function dup Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    Private Declare Function open Lib "libc" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function close Lib "libc" (ByVal fd As Integer) As Integer

    ''' <summary>A new, empty sensor folder, named by FINGER_SENSOR_DIR.</summary>
    Function NewSensor() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "sensor-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("FINGER_SENSOR_DIR", dir)
        Return dir
    End Function

    ''' <summary>
    ''' Adds one touch a pattern, in order: "whorl", "lines", "arch" (ridge patterns of three
    ''' fingers), "mixed" (whorl above, lines below) or "blank". Each touch lies a few pixels
    ''' off and carries some noise.
    ''' </summary>
    Sub Touch(ByVal dir As String, ByVal ParamArray patterns() As String)
        For Each pattern As String In patterns
            Dim number As Integer = Directory.GetFiles(dir, "*.pgm").Length
            Dim random As New Random(number)
            Dim dx As Integer = random.Next(-4, 5)
            Dim dy As Integer = random.Next(-4, 5)
            Dim pixels(Width * Height - 1) As Byte
            For r As Integer = 0 To Height - 1
                For c As Integer = 0 To Width - 1
                    Dim x As Double = c - dx
                    Dim y As Double = r - dy
                    Dim value As Double = 255
                    If ((x - 144) / 120) ^ 2 + ((y - 176) / 150) ^ 2 <= 1 AndAlso pattern <> "blank" Then
                        Dim phase As Double
                        If pattern = "whorl" OrElse (pattern = "mixed" AndAlso r < 220) Then
                            phase = Math.Sqrt((x - 144) ^ 2 + (y - 170) ^ 2) / 9
                        ElseIf pattern = "arch" Then
                            phase = (y + 25 * Math.Sin(Math.PI * x / Width)) / 9
                        Else
                            phase = (0.7 * x + 0.7 * y) / 9
                        End If
                        value = 128 + 100 * Math.Cos(2 * Math.PI * phase) + random.Next(-20, 21)
                    End If
                    pixels(Width * r + c) = CByte(Math.Max(0, Math.Min(255, value)))
                Next
            Next
            Using file As New FileStream(Path.Combine(dir, number.ToString("D3") & ".pgm"), FileMode.Create)
                Dim header() As Byte = Text.Encoding.ASCII.GetBytes("P5" & vbLf & Width & " " & Height & vbLf & "255" & vbLf)
                file.Write(header, 0, header.Length)
                file.Write(pixels, 0, pixels.Length)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Runs action, and has handle deal with each modal dialog that opens meanwhile.
    ''' </summary>
    Sub WithDialogs(ByVal handle As Action(Of Form), ByVal action As Action)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           If dialog.Modal AndAlso dialog.Visible Then handle(dialog)
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
    End Sub

    ''' <summary>Runs action, answers every message box with answer, and returns their texts.</summary>
    Function Answering(ByVal answer As DialogResult, ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        WithDialogs(Sub(box)
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.DialogResult = answer
                    End Sub, action)
        Return texts
    End Function

    ''' <summary>Runs action and returns what the native library wrote to standard error.</summary>
    Function DeviceLog(ByVal action As Action) As String
        Dim log As String = Path.GetTempFileName()
        Dim saved As Integer = dup(2)
        Dim fd As Integer = open(log, 1)
        dup2(fd, 2)
        close(fd)
        Try
            action()
        Finally
            dup2(saved, 2)
            close(saved)
        End Try
        Return File.ReadAllText(log)
    End Function
End Module
