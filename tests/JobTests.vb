Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Each job through the program's own main form, as a user works it: shown in a new working folder,
''' with its buttons clicked.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Queue paths shared by the tests: the source queue the program reads and the output queue
    ''' that Separar writes.
    ''' </summary>
    Private Const Order9 As String = "C:\SepQue\Order9.que"
    Private Const Order1 As String = "C:\SepQue\Order1.que"

    ''' <summary>The amounts that Totales shows: Venta, IVA and Venta Total.</summary>
    Private Shared Function Totals(frm As SepQueW.FrmSepQue) As String()
        ' Takes the last space-separated word of each label, so a label whose text ends in
        ' "180.00" gives "180.00".
        Return {frm.LblOrdVta, frm.LblOrdIva, frm.LblOrdTotalVta}.Select(Function(l) l.Text.Split(" "c).Last).ToArray
    End Function

    <Fact>
    Public Sub Start_WritesDefaultSettingsAndReadsThemBackAtTheNextStart()
        ' A fresh working folder has no settings file, so the first start must create one and
        ' write 7za.exe beside it.
        Dim frm = OpenForm()
        Assert.Equal(FileVersionInfo.GetVersionInfo(GetType(SepQueW.FrmSepQue).Assembly.Location).FileVersion, frm.lblVer.Text)
        ' The default settings are five lines: host name, three "0" flags, and today's date as
        ' MMddyyyy.
        Assert.Equal({Net.Dns.GetHostName(), "0", "0", "0", Date.Now.ToString("MMddyyyy")}, File.ReadAllLines("C:\POS\SepQue.dat"))
        Assert.True(File.Exists("7za.exe"))
        frm.Close()

        ' An empty host name falls back to this machine's.
        File.WriteAllLines("C:\POS\SepQue.dat", {"", "1", "Order5", "1", "01022026"})
        ' The closed default instance is recreated here, so Load runs again and reads the file
        ' just written. From the assertions below, its lines are host, local check, order name, BK
        ' check and order date.
        frm = Global.SepQueW.My.MyProject.Forms.FrmSepQue
        frm.Show()
        Assert.Equal(Net.Dns.GetHostName(), SepQueW.ModSepQue.strServerName)
        Assert.True(frm.ChkLocal.Checked)
        Assert.Equal("Order5", frm.CboOrder.Text)
        Assert.True(frm.ChkBK.Checked)
        Assert.Equal(#1/2/2026#, frm.DtpOrder.Value.Date)
        frm.Close()

        ' A file of fewer than five lines shows the error.
        File.WriteAllLines("C:\POS\SepQue.dat", {"host", "1"})
        Using dlg As New DialogCloser
            Global.SepQueW.My.MyProject.Forms.FrmSepQue.Show()
            ' A file with fewer than five lines shows exactly one message box.
            Assert.Single(dlg.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub Lee_FillsTheGridSortedByPointerWithTheSaleDateAndTheTotals()
        ' The second account comes first in the file; a short line and a Ctrl-Z line are no records.
        Dim day = DayQue()
        ' The order is header, records 6-9, then 2-5, then a 60-character line and a Ctrl-Z line.
        ' Neither of the last two may become a grid row.
        Dim lines = {day(0)}.Concat(day.Skip(5)).Concat(day.Skip(1).Take(4)).Concat({"0010".PadRight(60), ChrW(26) & New String(" "c, 125)}).ToArray
        Dim frm = OpenForm(QueFile(Order9, lines))
        frm.ChkBK.Checked = True
        frm.BtnLeeOrd.PerformClick()

        ' Checking BK before reading is saved as "1" in the fourth settings line.
        Assert.Equal("1", File.ReadAllLines("C:\POS\SepQue.dat")(3))
        Dim dt = CType(frm.DGVOrders.DataSource, DataTable)
        ' Rows come back as pointers 00001 to 00009 even though the file is out of order.
        Assert.Equal(Enumerable.Range(1, 9).Select(Function(n) n.ToString("00000")), dt.Rows.Cast(Of DataRow).Select(Function(r) r("Pointer").ToString))
        Assert.False(frm.DGVOrders.Columns("N").Visible)
        Assert.Equal(#3/15/2026#, frm.DtpVenta.Value)
        Assert.Equal("Crear BK03152026.ZIP", frm.ChkCrearBK.Text)
        ' Venta is 100.00 + 50.00 + 30.00 = 180.00, with the void 99.00 left out. IVA is 24.00 +
        ' 4.80 = 28.80, and the total is 208.80.
        Assert.Equal({"180.00", "28.80", "208.80"}, Totals(frm))
        Assert.Contains("Order9", frm.LblOrdQue.Text)
    End Sub

    <Fact>
    Public Sub Separar_WritesOrder1WithNewDateNumbersAndLinksAndListsBrokenLinks()
        ' Range 6-9 is renumbered from 2, so records 6, 7, 8 and 9 become 2, 3, 4 and 5, after a
        ' header that carries the new sale date.
        Dim frm = OpenForm(QueFile(Order9, DayQue()))
        frm.BtnLeeOrd.PerformClick()
        frm.DtpVenta.Value = #4/20/2026#
        frm.TxbInicial.Text = "6"
        frm.TxbFinal.Text = "9"
        Using dlg As New DialogCloser
            frm.BtnSep.PerformClick()

            Dim out = File.ReadAllLines(Order1)
            Assert.Equal(5, out.Length)
            ' Offsets 40 and 80 are the 1-based columns 41-46 and 81-86, where the header holds
            ' the sale date as MMddyy.
            Assert.Equal({"042026", "042026"}, {out(0).Substring(40, 6), out(0).Substring(80, 6)})
            Assert.Equal({"0002", "0003", "0004", "0005"}, out.Skip(1).Select(Function(l) l.Substring(0, 4)))
            ' Links to records 6 and 7 follow them to 2 and 3; record 9's last link, to 3, is broken and stays.
            Assert.Equal("0000200002", out(2).Substring(111, 10))
            ' Record 9 (now 5) has links 00007 and 00003. The first maps to 00003, and 00003 lies
            ' outside 6-9, so it stays and is listed as broken.
            Assert.Equal("0000300003", out(4).Substring(111, 10))
            Assert.Contains("Pntr    1stP    LstP", dlg.Texts.Single)
            Assert.Contains("00009" & vbTab & "00003" & vbTab & "00003", dlg.Texts.Single)
            Assert.Equal(5, CType(frm.DGVOrders.DataSource, DataTable).Rows.Count)
            Assert.Equal("5", frm.TxbTotalReg.Text)
            Assert.Equal({"30.00", "4.80", "34.80"}, Totals(frm))
            Assert.Contains("Order1", frm.LblOrdQue.Text)

            ' FrmMsg shows the list of this run, not the first one.
            frm.TxbInicial.Text = "3"
            frm.TxbFinal.Text = "5"
            frm.BtnSep.PerformClick()
            ' Range 3-5 breaks record 3's links to 00002. The dialog must hold only this run's
            ' list.
            Assert.Contains("00003" & vbTab & "00002" & vbTab & "00002", dlg.Texts(1))
            Assert.DoesNotContain("00009", dlg.Texts(1))

            ' In a file out of pointer order each record keeps its own line, and a blank ExtRec is found as "0".
            Dim day = DayQue()
            ' Blanks the ExtRec column (1-based 16) of record 3.
            day(2) = day(2).Remove(15, 1).Insert(15, " ")
            File.WriteAllLines(Order9, {day(0)}.Concat(day.Skip(5)).Concat(day.Skip(1).Take(4)).ToArray)
            frm.TxbInicial.Text = "2"
            frm.TxbFinal.Text = "5"
            frm.BtnSep.PerformClick()
            out = File.ReadAllLines(Order1)
            Assert.Equal({"0002", "0003", "0004", "0005"}, out.Skip(1).Select(Function(l) l.Substring(0, 4)))
            Assert.Equal("0", out(2).Substring(15, 1))
            ' Records 2-5 link only among themselves, so no third dialog opens.
            Assert.Equal(2, dlg.Texts.Count)
            Assert.Equal({"150.00", "24.00", "174.00"}, Totals(frm))
        End Using
    End Sub

    <Fact>
    Public Sub Separar_WritesNoFileWhenOnlyShowingOrWhenRegistroFinalIsNoNumber()
        ' With ChkSep checked, Separar only filters the grid to the header plus the range and
        ' writes nothing.
        Dim frm = OpenForm(QueFile(Order9, DayQue()))
        frm.ChkSep.Checked = True
        frm.TxbInicial.Text = "6"
        frm.TxbFinal.Text = "9"
        frm.BtnSep.PerformClick()
        Assert.Equal({"00001", "00006", "00007", "00008", "00009"}, CType(frm.DGVOrders.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("Pointer").ToString))
        Assert.False(File.Exists(Order1))

        frm.ChkSep.Checked = False
        ' A Registro Final that is not a number is rejected before any file is written.
        frm.TxbFinal.Text = "x"
        Using dlg As New DialogCloser
            frm.BtnSep.PerformClick()
            Assert.Contains("Error en Registro Final", dlg.Texts.Single)
        End Using
        Assert.False(File.Exists(Order1))
    End Sub

    <Fact>
    Public Sub CrearBK_ZipsOrder1AndPosBAndWarnsOfAMissingFile()
        Dim frm = OpenForm(QueFile(Order9, DayQue()), QueFile("C:\SepQue\Pos-B", {"b"}), QueFile("C:\SepQue\Pos-B.xxx", {"x"}))
        frm.BtnLeeOrd.PerformClick()
        frm.ChkCrearBK.Checked = True
        frm.TxbFinal.Text = "5"
        ' The zip is named BK plus the sale date as MMddyyyy, the same name ChkCrearBK shows.
        Dim zip = "c:\SepQue\BK03152026.zip"
        Using dlg As New DialogCloser
            frm.BtnSep.PerformClick()
            Assert.Empty(dlg.Texts)
            Using z = ZipFile.OpenRead(zip)
                Assert.Equal({Order1, "C:\SepQue\Pos-B", "C:\SepQue\Pos-B.xxx"}, z.Entries.Select(Function(e) e.FullName).OrderBy(Function(n) n))
            End Using

            File.Delete("C:\SepQue\Pos-B")
            File.Delete(zip)
            ' A missing file makes 7za warn. AddToZip counts exit code 1 as success, so the zip is
            ' still made and the warning is shown.
            frm.BtnSep.PerformClick()
            Assert.Contains("Advertencia en Creacion de Archivo ", dlg.Texts.Single)
            Assert.Contains("C:\SepQue\Pos-B : ", dlg.Texts.Single)
            Assert.True(File.Exists(zip))

            ' Without 7za.exe no zip is made, and the error is shown.
            File.Delete("7za.exe")
            frm.BtnSep.PerformClick()
            Assert.Contains("Error en Archivo ", dlg.Texts(1))
            Assert.False(SepQueW.ModSepQue.bolBKFile)
        End Using
    End Sub

    <Fact>
    Public Sub Totales_LeaveOutVoidLinesNineCodesMarkedLinesAndTheEndOfFileLine()
        ' Only record 2's amount counts. Record 3 has a code starting with 9, record 4 is void and
        ' record 5 is marked "f"; the tipo 0 record gives the tax.
        Dim order9Lines = {Header("031526"), Rec(2, "1", amount:="100.00"), Rec(3, "1", amount:="40.00", code:="90001"),
                           Rec(4, "1", amount:="99.00", void:="V"), Rec(5, "1", amount:="20.00", mark:="f"), Rec(6, "0", tax:="16.00"), ChrW(26)}
        ' Order1 is read separately by BtnVta, giving 10.00 + 1.60.
        Dim frm = OpenForm(QueFile(Order9, order9Lines), QueFile(Order1, {Header("031526"), Rec(2, "1", amount:="10.00"), Rec(3, "0", tax:="1.60")}))
        Using dlg As New DialogCloser
            frm.BtnVtaOrder9.PerformClick()
            Assert.Empty(dlg.Texts)
        End Using
        Assert.Equal({"100.00", "16.00", "116.00"}, Totals(frm))
        Assert.Contains("Order9", frm.LblOrdQue.Text)
        frm.BtnVta.PerformClick()
        Assert.Equal({"10.00", "1.60", "11.60"}, Totals(frm))
        Assert.Contains("Order1", frm.LblOrdQue.Text)
    End Sub

    <Fact>
    Public Sub Closing_EndsARunning7za()
        Dim frm = OpenForm()
        ' "-si" makes 7za wait on its redirected input, so it keeps running until something ends
        ' it.
        Dim psi As New ProcessStartInfo("7za", "a -si waiting.7z") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Threading.Thread.Sleep(1000)
            frm.Close()
            ' The form's closing must end 7za within five seconds. Kill runs only so a failing
            ' test leaves no process behind.
            Dim ended = p.WaitForExit(5000)
            If Not ended Then p.Kill()
            Assert.True(ended)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing every open form after each test makes the next test's default instance a new
        ' one.
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
    End Sub

End Class
