' Stand-in for 7-Zip's Windows console program (7za.exe), which can't run here. It takes the two
' commands SetQueW sends and does the work with Windows' meaning by handing on to Debian's 7za
' (p7zip-full), in the folder that stands for drive C: (a path such as C:\Pos\TMP\x is one name):
'   a [switches] archive file      adds the file under its own name (the part after the last \)
'   [switches] e archive -oDIR names   extracts the names, matched without regard to case, and
'                                  puts each file at DIR\name, where the program looks for it
' 7za's own exit code is returned (0 ok, 1 warning, 2 and up errors).
Imports System.Diagnostics

Module Program
    Function Main(args() As String) As Integer
        Dim command As String = args.FirstOrDefault(Function(a) Not a.StartsWith("-"))
        Dim switches As List(Of String) = args.Where(Function(a) a.StartsWith("-") AndAlso Not a.StartsWith("-o")).ToList()
        Dim operands As List(Of String) = args.Where(Function(a) Not a.StartsWith("-")).Skip(1).ToList()
        Dim work As String = Path.Combine(Path.GetTempPath(), "z7za-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(work)
        Try
            Dim archive As String = Path.GetFullPath(operands(0))
            If command = "a" Then
                For Each name As String In operands.Skip(1)
                    File.Copy(name, Path.Combine(work, OwnName(name)))
                Next
                Return SevenZip(work, {"a", "-ssc-"}.Concat(switches).Concat({archive}).Concat(operands.Skip(1).Select(AddressOf OwnName)))
            End If
            If command = "e" Then
                Dim target As String = args.First(Function(a) a.StartsWith("-o")).Substring(2)
                Dim code As Integer = SevenZip(work, {"e", "-ssc-"}.Concat(switches).Concat({archive}).Concat(operands.Skip(1)))
                For Each extracted As String In Directory.GetFiles(work)
                    File.Copy(extracted, target & "\" & Path.GetFileName(extracted), True)
                Next
                Return code
            End If
            Console.Error.WriteLine("z7za: unsupported command " & command)
            Return 7
        Finally
            Directory.Delete(work, True)
        End Try
    End Function

    Private Function OwnName(name As String) As String
        Return name.Substring(name.LastIndexOf("\"c) + 1)
    End Function

    ''' <summary>Runs 7za in folder with the arguments, passing its output and exit code on.</summary>
    Private Function SevenZip(folder As String, arguments As IEnumerable(Of String)) As Integer
        Dim info As New ProcessStartInfo("7za", String.Join(" ", arguments.Select(Function(a) """" & a & """"))) With {
            .UseShellExecute = False, .WorkingDirectory = folder, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using sevenZa As Process = Process.Start(info)
            Dim errors = sevenZa.StandardError.ReadToEndAsync()
            Console.Write(sevenZa.StandardOutput.ReadToEnd())
            sevenZa.WaitForExit()
            Console.Error.Write(errors.Result)
            Return sevenZa.ExitCode
        End Using
    End Function
End Module
