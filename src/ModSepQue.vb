Module ModSepQue

    Public strServerName As String                          '' nombre del servidor, leido del archivo de parametros
    Public mStrQueFile As String                            '' archivo Order9.que que se separa
    Public mStrOrdSourceFile As String                      '' archivo Order1.que que se genera
    Public rwPlu As DataRow                                 '' renglon encontrado en el indice al separar
    Public bolBKFile As Boolean = True                      '' False cuando no se pudo crear el BK zip
    Public mExitCode As Integer                             '' codigo de salida de 7za
    Public mStr7zMsg As String                              '' salida de 7za
    Public mStr7zMsgError As String                         '' salida de error de 7za

    ''' <summary>
    ''' The intLen characters at the 1-based position intPos. A line too short throws.
    ''' </summary>
    Public Function GetOrdDat(strLine As String, intPos As Integer, intLen As Integer) As String
        Return strLine.Substring(intPos - 1, intLen)
    End Function

    Public Function GetListOrderBlank(intCount As Integer) As List(Of String)
        Return Enumerable.Repeat(String.Empty, intCount).ToList
    End Function

    Public Function BuildIndex(dt As DataTable, intCol As Integer) As Dictionary(Of String, DataRow)
        Dim idx As New Dictionary(Of String, DataRow)
        For Each row As DataRow In dt.Rows
            idx(row(intCol).ToString) = row
        Next
        Return idx
    End Function

    ''' <summary>
    ''' Writes the 7za.exe carried as a resource into the current folder. It is a .NET program, so
    ''' Mono starts it without the execute bit.
    ''' </summary>
    Public Sub GetResources()
        Using rs As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("7za.exe"),
              fs As New IO.FileStream(IO.Path.Combine(CurDir(), "7za.exe"), IO.FileMode.Create)
            rs.CopyTo(fs)
        End Using
    End Sub

    ''' <summary>
    ''' Runs 7za.exe to add the files to the zip. strFiles may name several paths with inner quotes.
    ''' Exit code 0 is success and 1 a warning; anything else, or a 7za.exe that can't be started,
    ''' returns False.
    ''' </summary>
    Public Function AddToZip(strZipFile As String, strFiles As String) As Boolean
        Try
            Dim psi As New ProcessStartInfo(IO.Path.Combine(CurDir(), "7za.exe"), "a -tzip """ & strZipFile & """ """ & strFiles & """")
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            Using p As Process = Process.Start(psi)
                Dim tError = p.StandardError.ReadToEndAsync()
                mStr7zMsg = p.StandardOutput.ReadToEnd()
                mStr7zMsgError = tError.Result
                p.WaitForExit()
                mExitCode = p.ExitCode
            End Using
            Return mExitCode = 0 Or mExitCode = 1
        Catch ex As Exception
            mStr7zMsgError = ex.Message
            Return False
        End Try
    End Function

End Module
