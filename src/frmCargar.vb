' Splash form that builds the folder tree under the expanded unidadSistema path and writes the
' embedded Flash file and an empty reg.txt when they are missing. It then plays the animation and,
' on the timer's tick, shows mdiXmlToTxt and closes itself. strRuta is set first because every
' later path is built from it.
Imports System.IO
Public Class frmCargar
    Private Sub frmCargar_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Any %VAR% references in unidadSistema are expanded here, and the result is kept in
        ' strRuta for each path below.
        strRuta = Environment.ExpandEnvironmentVariables(unidadSistema)

        ' CreateDirectory also makes missing parent folders, so each check only adds what is
        ' absent and leaves existing folders and their contents alone.
        If Directory.Exists(strRuta & "\TALVEBEX_Tools\Xml To Txt\") = False Then
            Directory.CreateDirectory(strRuta & "\TALVEBEX_Tools\Xml To Txt\")
        End If

        If Directory.Exists(strRuta & "\TALVEBEX_Tools\Xml To Txt\XMLs\") = False Then
            Directory.CreateDirectory(strRuta & "\TALVEBEX_Tools\Xml To Txt\XMLs\")
        End If

        If Directory.Exists(strRuta & "\TALVEBEX_Tools\Xml To Txt\TXTs\") = False Then
            Directory.CreateDirectory(strRuta & "\TALVEBEX_Tools\Xml To Txt\TXTs\")
        End If

        If Directory.Exists(strRuta & "\TALVEBEX_Tools\Xml To Txt\Borradores\") = False Then
            Directory.CreateDirectory(strRuta & "\TALVEBEX_Tools\Xml To Txt\Borradores\")
        End If

        If Directory.Exists(strRuta & "\TALVEBEX_Tools\Xml To Txt\PDFs\") = False Then
            Directory.CreateDirectory(strRuta & "\TALVEBEX_Tools\Xml To Txt\PDFs\")
        End If

        If Directory.Exists(strRuta & "\TALVEBEX_Tools\Xml To Txt\Logos\") = False Then
            Directory.CreateDirectory(strRuta & "\TALVEBEX_Tools\Xml To Txt\Logos\")
        End If

        If Directory.Exists(strRuta & "\TALVEBEX_Tools\Xml To Txt\Reportes\") = False Then
            Directory.CreateDirectory(strRuta & "\TALVEBEX_Tools\Xml To Txt\Reportes\")
        End If

        ' The resource bytes are written only when the file is missing, so a file already on disk
        ' is not overwritten. The Movie path set below needs this file to exist.
        If File.Exists(strRuta.Trim & "\TALVEBEX_Tools\talvebexFlash.swf") = False Then
            Dim buffer As Byte() = My.Resources.talvebexFlash
            Using fileStream As FileStream = New System.IO.FileStream(strRuta.Trim & "\TALVEBEX_Tools\talvebexFlash.swf", System.IO.FileMode.Create)
                fileStream.Write(buffer, 0, buffer.Length)
            End Using
        End If

        If File.Exists(strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt") = False Then
            Dim sw1 As FileStream
            ' File.Create returns an open stream; closing it at once leaves an empty reg.txt that
            ' is not held open.
            sw1 = File.Create(strRuta.Trim & "\TALVEBEX_Tools\Xml To Txt\reg.txt")
            sw1.Close()
        End If


        Me.AxShockwaveFlash1.Movie = strRuta.Trim & "\TALVEBEX_Tools\talvebexFlash.swf"
        Me.AxShockwaveFlash1.ScaleMode = Me.AutoSize
        ' Flash takes the background as a hex RRGGBB string, so a BackColor of (240, 240, 240)
        ' becomes F0F0F0 and matches the form.
        Me.AxShockwaveFlash1.BGColor = Me.BackColor.R.ToString("X2") _
                        & Me.BackColor.G.ToString("X2") _
                        & Me.BackColor.B.ToString("X2")
        Me.AxShockwaveFlash1.Play()

        ' The timer starts last, after the animation is already playing, so the splash stays
        ' visible until the first tick.
        Me.Timer1.Start()
    End Sub

    ''' <summary>
    ''' The main MDI form is shown before this splash closes.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        mdiXmlToTxt.Show()
        Me.Close()
    End Sub
End Class
