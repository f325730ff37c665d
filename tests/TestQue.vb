Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Queue files in the layout FrmSepQue reads, a temporary working folder with the program's own form
''' in it, and a closer for the modal dialogs it opens.
''' </summary>
Friend Module TestQue

    ''' <summary>A record: Rec 1-4, Tipo 9, ExtRec 16, void 30, code 31-35, tax 54-61, amount 70-77, links 112-121, mark 122.</summary>
    Function Rec(n As Integer, tipo As String, Optional first As String = "", Optional last As String = "", Optional amount As String = "",
                 Optional tax As String = "", Optional void As String = " ", Optional code As String = "10001", Optional mark As String = " ") As String
        Dim c = New String(" "c, 125).ToCharArray
        Dim put = Sub(pos As Integer, s As String) s.ToCharArray.CopyTo(c, pos - 1)
        put(1, n.ToString("0000")) : put(5, "1200") : put(9, tipo) : put(12, "15") : put(16, "0") : put(17, "01") : put(21, "000101")
        put(30, void) : put(31, code) : put(54, tax.PadLeft(8)) : put(70, amount.PadLeft(8)) : put(112, first.PadRight(5)) : put(117, last.PadRight(5)) : put(122, mark)
        Return New String(c)
    End Function

    ''' <summary>The file header: record 1, with the sale date as MMddyy at 41-46 and 81-86.</summary>
    Function Header(mmddyy As String) As String
        Return "0001           0".PadRight(40) & mmddyy.PadRight(40) & mmddyy.PadRight(45)
    End Function

    ''' <summary>Two accounts: records 2-5 (100.00 + 50.00, tax 24.00) and 6-9 (30.00, a void 99.00, tax 4.80).</summary>
    Function DayQue() As String()
        Return {Header("031526"),
                Rec(2, "2", "00003", "00005"), Rec(3, "1", "00002", "00002", "100.00"), Rec(4, "1", "00002", "00002", "50.00"), Rec(5, "0", "00003", "00004", tax:="24.00"),
                Rec(6, "2", "00007", "00009"), Rec(7, "1", "00006", "00006", "30.00"), Rec(8, "1", "00006", "00006", "99.00", void:="V"), Rec(9, "0", "00007", "00003", tax:="4.80")}
    End Function

    ''' <summary>Makes a new working folder current, puts the given files in it and shows the program's main form there.</summary>
    Function OpenForm(ParamArray files As KeyValuePair(Of String, String())()) As SepQueW.FrmSepQue
        Dim folder = Path.Combine(Path.GetTempPath(), "sepque-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Directory.SetCurrentDirectory(folder)
        For Each f In files
            File.WriteAllLines(f.Key, f.Value)
        Next
        Dim frm = Global.SepQueW.My.MyProject.Forms.FrmSepQue
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Function QueFile(name As String, lines As String()) As KeyValuePair(Of String, String())
        Return New KeyValuePair(Of String, String())(name, lines)
    End Function

End Module

''' <summary>
''' Closes each modal window the code under test opens (MsgBox, FrmMsg) and keeps the text that it showed.
''' </summary>
Friend Class DialogCloser
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents tmr As New Timer With {.Interval = 100}

    Sub New()
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
            Texts.Add(TextOf(f))
            f.Close()
        Next
    End Sub

    ''' <summary>The texts of the window's controls and of its own string fields (Mono's MessageBox draws its text).</summary>
    Private Function TextOf(c As Control) As String
        Dim s = c.Text & vbLf & String.Join(vbLf, c.Controls.Cast(Of Control).Select(Function(x) TextOf(x)))
        If TypeOf c Is Form Then
            For Each fld In c.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly)
                If fld.FieldType Is GetType(String) Then s &= vbLf & CStr(fld.GetValue(c))
            Next
        End If
        Return s
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub

End Class
