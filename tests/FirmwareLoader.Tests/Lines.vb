Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the program's own form and command line, and serial lines on pseudo-terminals.
''' </summary>
Module Lines
    Public ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), "fwtest-" & Process.GetCurrentProcess().Id)

    ''' <summary>Starts the program's form as its start does, with setup as the command line (Nothing for none).</summary>
    Function MostraForm(setup As String) As Form1
        Dim argomenti As String() = If(setup Is Nothing, New String() {}, New String() {setup})
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(Firmware_Loader.My.MyProject.Application, New ReadOnlyCollection(Of String)(argomenti))
        Dim form As Form1 = Firmware_Loader.My.MyProject.Forms.Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function Privato(form As Form1, nome As String) As Object
        Dim campo = GetType(Form1).GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance)
        If campo IsNot Nothing Then Return campo.GetValue(form)
        Return GetType(Form1).GetMethod(nome, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing)
    End Function

    ''' <summary>Runs the form's timers and events until fatto holds, for at most the given seconds.</summary>
    Sub Attendi(fatto As Func(Of Boolean), secondi As Integer)
        Dim limite = DateTime.Now.AddSeconds(secondi)
        While Not fatto() AndAlso DateTime.Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Starts a program that makes the pseudo-terminal porta, and waits for it.</summary>
    Function Avvia(programma As String, argomenti As String, porta As String) As Process
        Directory.CreateDirectory(Cartella)
        Dim processo = Process.Start(New ProcessStartInfo(programma, argomenti) With {.UseShellExecute = False})
        Attendi(Function() File.Exists(porta), 10)
        Return processo
    End Function

    ''' <summary>The stand-in instrument of stubs/, receiving into the folder uscita.</summary>
    Function Strumento(porta As String, uscita As String) As Process
        Dim radice = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(radice, "stubs", "instrument.sh"))
            radice = Path.GetDirectoryName(radice.TrimEnd("/"c))
        End While
        Return Avvia("bash", Path.Combine(radice, "stubs", "instrument.sh") & " " & porta & " " & uscita, porta)
    End Function

    ''' <summary>Two pseudo-terminals joined by socat: what is written on one is read on the other.</summary>
    Function Coppia(porta As String, altra As String) As Process
        Dim processo = Avvia("socat", "PTY,link=" & porta & ",raw,echo=0 PTY,link=" & altra & ",raw,echo=0", porta)
        Attendi(Function() File.Exists(altra), 10)
        Return processo
    End Function

    ''' <summary>Ends socat with TERM, so that it removes its links.</summary>
    Sub Ferma(processo As Process)
        Process.Start("kill", processo.Id.ToString()).WaitForExit()
        processo.WaitForExit()
    End Sub
End Module
