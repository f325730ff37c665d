Public Class FrmSepQue

    Dim strDatFile As String = "C:\POS\SepQue.dat"          '' path y nombre del archivo de parametros

    Dim intInicial As Integer                               '' numero del primer registro a separar. No incluye header
    Dim intFinal As Integer                                 '' numero del ultimo registro a separar
    Dim dtOrderT As New DataTable                           '' tabla con los registros que se van a separar
    Dim dtOrderSepQue As New DataTable                      '' tabla complete del Order9.Que o snapshot del archivo Order1.Que actual
    Dim idxOrderSepQue As Dictionary(Of String, DataRow)    '' indice de la tabla Order9.Snp
    Dim listOrderSepQue As New List(Of String)              '' lista para pasar el archivo a la tabla Order9.Snp
    Dim listOrderT As New List(Of String)                   '' lista del archivo generado a partir registros copia de la tabla Order9.Snp
    Dim bolError As Boolean = False                         '' bandera que se usa para determinar si hubo un error al separar
    Dim bolV As Boolean = True
    Dim strBKDate As String                                 '' nombre del archivo comprimido del zip creado
    Public listRec As New List(Of String)                   '' lista de los encabezados de clientes y despues de los PLUs que esten incompletos

    Private Sub FrmSepQue_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '' Matando todo proceso de 7za y borrando el archivo 7za.exe del folder de ejecucion
        Dim myProcess As Process()
        ' Every process named 7za is ended, whichever program started it. WaitForExit lets the exe
        ' be released before the delete below.
        myProcess = Process.GetProcessesByName("7za")
        For i As Integer = 0 To myProcess.Count - 1
            myProcess(i).Kill()
            myProcess(i).WaitForExit()
        Next
        ' CurDir is the current working directory, which need not be this program's folder. A
        ' failed delete is ignored.
        If System.IO.File.Exists(CurDir() & "\7za.exe") Then
            Try
                System.IO.File.Delete(CurDir() & "\7za.exe")
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub FrmSepQue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetFileVersionInfo()            '' Muestra version de sistema
        GetResources()                  '' Obtiene los archivos ejecutables de resources

        DtpVenta.Value = Date.Now

        For i = 0 To 9
            ' Trim drops the trailing zero of "Order0", so the list reads Order, Order1 ...
            ' Order9, and index 1 is Order1.
            CboOrder.Items.Add(("Order" & i).Trim("0"c))
        Next
        CboOrder.SelectedIndex = 1

        DtpOrder.Format = DateTimePickerFormat.Custom
        DtpOrder.CustomFormat = "yyyy/MM/dd"
        DtpOrder.Value = Date.Now
        ' This runs after the combo is filled so the saved text can match an existing item.
        LeeSettingsDat()                                                    '' Lee el archivo de parametros y carga las variables
        IO.Directory.CreateDirectory("C:\SepQue")                           '' Crea el directorio 
        mStrQueFile = "C:\SepQue\Order9.que"                                '' Archivo Order9.que que se usara para separar el registro
        mStrOrdSourceFile = "C:\SepQue\Order1.que"                          '' Archivo Order1.que que es la cuenta en lista antes de pagar; y de donde se comprime para el respaldo de BK

    End Sub

    Public Sub CargaOrderQuePosB(Optional intR As Integer = 0)
        '' Carga archivo que, muestra el tiempo que tomo cargar el archivo; y calcula los totales del archivo que
        Dim sw As Stopwatch = Stopwatch.StartNew()

        ' The current control values are saved before every load.
        GuardaSettingsDat()

        ' With bolV False the grid stays bound and the header date is not read again. SeparaVenta
        ' relies on this to reload the file without touching the display.
        If bolV Then DGVOrders.DataSource = Nothing
        LoadOrders()                                    '' Carga archivo que

        sw.Stop()
        ' Milliseconds are shown as seconds, so 1534 becomes "1.534".
        LblTimeReadOrder.Text = (sw.ElapsedMilliseconds / 1000).ToString("##,##0.000")

        CalcVta(mStrQueFile)

    End Sub

    Public Sub LoadOrders()
        '' Carga archivo que, copia las columnas y renglones principales en una tabla; y si no esta configurado el dataGridView para ser solo visualizacion, carga los encabezados en el objeto DataGRidView
        '' Tambien inserta los encabezados de las columnas en la tabla dtOrderSepQue
        Try
            If IO.File.Exists(mStrQueFile) Then
                Try
                    listOrderSepQue.Clear()
                    Dim strlines As String() = IO.File.ReadAllLines(mStrQueFile, System.Text.Encoding.Default)
                    For Each strline In strlines
                        ' A line starting with character 26 (Ctrl-Z, the DOS end-of-file mark) is
                        ' not a record.
                        If Not strline.StartsWith(ChrW(26)) Then listOrderSepQue.Add(strline)
                    Next

                    dtOrderSepQue = New DataTable
                    dtOrderSepQue.Columns.Add("N", GetType(String))
                    dtOrderSepQue.Columns.Add("Pointer", GetType(String))
                    dtOrderSepQue.Columns.Add("Dia", GetType(String))
                    dtOrderSepQue.Columns.Add("Hora", GetType(String))
                    dtOrderSepQue.Columns.Add("Terminal", GetType(String))
                    dtOrderSepQue.Columns.Add("Cuenta", GetType(String))
                    dtOrderSepQue.Columns.Add("Tipo", GetType(String))
                    dtOrderSepQue.Columns.Add("1stTransPointer", GetType(String))
                    dtOrderSepQue.Columns.Add("LastTransPointer", GetType(String))
                    dtOrderSepQue.Columns.Add("ExtRec", GetType(String))
                    dtOrderSepQue.Columns.Add("Rec", GetType(String))
                    For Each strItem As String In listOrderSepQue
                        ' A line that throws while being split is skipped without notice but stays
                        ' in listOrderSepQue.
                        Try
                            Dim row As DataRow = dtOrderSepQue.NewRow

                            ' Pointer is ExtRec (position 16) followed by Rec (positions 1-4),
                            ' trimmed and left-padded to five characters. ExtRec "1" with Rec
                            ' "0234" gives "10234"; a blank ExtRec gives "00234". These positions
                            ' count from 1, and the write-back offsets in SeparaVenta are each one
                            ' less.
                            Dim strPtr As String = GetOrdDat(strItem, 16, 1) & GetOrdDat(strItem, 1, 4)
                            strPtr = strPtr.Trim
                            strPtr = strPtr.PadLeft(5, "0"c)
                            row("Pointer") = strPtr
                            row("Rec") = GetOrdDat(strItem, 1, 4)
                            row("Hora") = GetOrdDat(strItem, 5, 4)
                            row("Dia") = GetOrdDat(strItem, 12, 2)
                            row("ExtRec") = GetOrdDat(strItem, 16, 1)
                            row("Terminal") = GetOrdDat(strItem, 17, 2)
                            row("Cuenta") = GetOrdDat(strItem, 21, 6)
                            row("1stTransPointer") = GetOrdDat(strItem, 112, 5)
                            row("LastTransPointer") = GetOrdDat(strItem, 117, 5)
                            row("Tipo") = GetOrdDat(strItem, 9, 1)
                            dtOrderSepQue.Rows.Add(row)
                        Catch ex As Exception
                        End Try
                    Next
                    ' N keeps each row's place in file order before the sort below; the grid hides
                    ' it.
                    For i = 1 To dtOrderSepQue.Rows.Count
                        dtOrderSepQue.Rows(i - 1)("N") = i.ToString.PadLeft(5, "0"c)
                    Next

                    ' ToTable copies the rows in view order, so row indexes now follow Pointer
                    ' while listOrderSepQue keeps file order.
                    dtOrderSepQue.DefaultView.Sort = "Pointer ASC"
                    dtOrderSepQue = dtOrderSepQue.DefaultView.ToTable

                    If bolV Then
                        DGVOrders.DataSource = Nothing
                        ' The first call, before binding, sets the grid-wide options. Column
                        ' widths and alignments only take effect in the second call, once
                        ' DataSource has created the columns.
                        FormatoDgvOrder1(DGVOrders, Color.Yellow)
                        DGVOrders.DataSource = dtOrderSepQue
                        FormatoDgvOrder1(DGVOrders, Color.Yellow)
                        '' Carga la fecha de la venta en el DtpVenta y guarda el valor en formato MMDDYYYY en la variable strBKDate
                        Dim diadeVenta As String = GetOrdDat(listOrderSepQue(0), 41, 6)     '' Lee fecha de venta
                        ' The header holds the sale date at positions 41-46 as MMddyy, and the
                        ' year is read as 20yy. When this changes DtpVenta, DtpVenta_ValueChanged runs,
                        ' and that handler is the only place strBKDate is set.
                        DtpVenta.Value = New Date(CType("20" & diadeVenta.Substring(4, 2), Integer), CType(diadeVenta.Substring(0, 2), Integer), CType(diadeVenta.Substring(2, 2), Integer))
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The file holds one value per line: host name, ChkLocal state, CboOrder text, ChkBK state and
    ''' a MMddyyyy date. Fewer than five lines, or a number or date that cannot be read, shows the
    ''' error and returns False.
    ''' </summary>
    Public Function LeeSettingsDat() As Boolean
        '' Busca archivo de parametros; si existe lo lee, si no lo crea en formato CSV y lee los datos insertando las variables
        If IO.File.Exists(strDatFile) Then
            Try
                Dim strLines = IO.File.ReadAllLines(strDatFile)
                ' An empty first line falls back to this machine's host name.
                If strLines(0) = String.Empty Then strLines(0) = System.Net.Dns.GetHostName()

                strServerName = strLines(0)
                ' CheckState values are 0 for unchecked, 1 for checked and 2 for indeterminate.
                ChkLocal.CheckState = CInt(strLines(1))
                CboOrder.Text = strLines(2)
                ChkBK.CheckState = CInt(strLines(3))

                Dim dt As Date = DateTime.ParseExact(strLines(4), "MMddyyyy", System.Globalization.CultureInfo.InvariantCulture)

                DtpOrder.Value = dt

                Return True

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

        Else
            ' Defaults are written first and then read back with the same steps as above.
            Try
                Dim sw As New System.IO.StreamWriter(strDatFile, False)
                sw.WriteLine(System.Net.Dns.GetHostName())
                sw.WriteLine("0")
                sw.WriteLine("0")
                sw.WriteLine("0")
                sw.WriteLine(Date.Now.ToString("MMddyyyy"))
                sw.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

            Try

                Dim strLines = IO.File.ReadAllLines(strDatFile)

                If strLines(0) = String.Empty Then strLines(0) = System.Net.Dns.GetHostName()
                strServerName = strLines(0)
                ChkLocal.CheckState = CInt(strLines(1))
                CboOrder.Text = strLines(2)
                ChkBK.CheckState = CInt(strLines(3))

                Dim dt As Date = DateTime.ParseExact(strLines(4), "MMddyyyy", System.Globalization.CultureInfo.InvariantCulture)

                DtpOrder.Value = dt

                Return True

            Catch ex As Exception
                MsgBox(ex.Message)
                Return False
            End Try

        End If
    End Function

    Public Sub GuardaSettingsDat()
        '' Guarda los valores de las variables en el archivo de configuracion en formato CSV
        Try
            ' The field order must stay the same as the read order in LeeSettingsDat.
            Dim sw As New System.IO.StreamWriter(strDatFile, False)
            sw.WriteLine(strServerName)
            sw.WriteLine(CInt(ChkLocal.CheckState))
            sw.WriteLine(CboOrder.Text)
            sw.WriteLine(CInt(ChkBK.CheckState))
            sw.WriteLine(DtpOrder.Value.ToString("MMddyyyy"))
            sw.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each column step is skipped when that column is absent, so one routine serves any table.
    ''' </summary>
    Public Sub FormatoDgvOrder1(ByVal dgv1 As DataGridView, colColor As Color)
        Try
            dgv1.ReadOnly = True                                                                    '' Readonly para que no se pueda modificar la tabla 
            dgv1.AllowUserToAddRows = False                                                         '' No permitir que se puedan agregar renglones
            dgv1.AllowUserToDeleteRows = True                                                       '' Permitir que se puedan borrar renglones
            dgv1.SelectionMode = DataGridViewSelectionMode.FullRowSelect                            '' seleccionar renglon completo
            dgv1.AllowUserToResizeColumns = True                                                    '' se puede modificar el ancho de las columnas
            dgv1.AllowUserToResizeRows = False                                                      '' no se puede modificar el alto de los renglones
            dgv1.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
            dgv1.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
            dgv1.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None          '' No mostrar la linea de separacion de renglones
            dgv1.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None             '' No mostrar la linea de separacion de renglones
            dgv1.RowTemplate.ReadOnly = True
            dgv1.RowTemplate.Height = 15
            dgv1.RowTemplate.Resizable = DataGridViewTriState.False
            dgv1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv1.ColumnHeadersHeight = 18
            dgv1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv1.ColumnHeadersVisible = True
            dgv1.RowHeadersVisible = False
            Dim dgvStyle As DataGridViewCellStyle = New DataGridViewCellStyle()
            dgvStyle.BackColor = colColor
            dgv1.AlternatingRowsDefaultCellStyle = dgvStyle
            '' Formatear las columnas del grid --------------------------------------------------------------
            If dgv1.Columns.Contains("Cuenta") Then dgv1.Columns("Cuenta").Width = 50
            If dgv1.Columns.Contains("Folio") Then dgv1.Columns("Folio").Width = 50
            If dgv1.Columns.Contains("Pointer") Then dgv1.Columns("Pointer").Width = 50
            If dgv1.Columns.Contains("Hora") Then dgv1.Columns("Hora").Width = 38
            If dgv1.Columns.Contains("Dia") Then dgv1.Columns("Dia").Width = 30
            If dgv1.Columns.Contains("Mesero") Then dgv1.Columns("Mesero").Width = 95
            If dgv1.Columns.Contains("Total") Then dgv1.Columns("Total").Width = 95
            If dgv1.Columns.Contains("Terminal") Then dgv1.Columns("Terminal").Width = 30
            If dgv1.Columns.Contains("ExtRec") Then dgv1.Columns("ExtRec").Width = 25
            If dgv1.Columns.Contains("Rec") Then dgv1.Columns("Rec").Width = 38
            If dgv1.Columns.Contains("1stTransPointer") Then dgv1.Columns("1stTransPointer").Width = 50
            If dgv1.Columns.Contains("LastTransPointer") Then dgv1.Columns("LastTransPointer").Width = 50
            If dgv1.Columns.Contains("Tipo") Then dgv1.Columns("Tipo").Width = 15
            '' formatear las columnas alineacion y formato  --------------------------------------------------------------
            If dgv1.Columns.Contains("N") Then dgv1.Columns("N").Width = 50
            If dgv1.Columns.Contains("Dia") Then dgv1.Columns("Dia").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Hora") Then dgv1.Columns("Hora").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Total") Then dgv1.Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Terminal") Then dgv1.Columns("Terminal").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Pointer") Then dgv1.Columns("Pointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("1stTransPointer") Then dgv1.Columns("1stTransPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("LastTransPointer") Then dgv1.Columns("LastTransPointer").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("N") Then dgv1.Columns("N").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Rec") Then dgv1.Columns("Rec").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Cuenta") Then dgv1.Columns("Cuenta").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("ExtRec") Then dgv1.Columns("ExtRec").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If dgv1.Columns.Contains("Total") Then dgv1.Columns("Total").DefaultCellStyle.Format = "N2"
            If dgv1.Columns.Contains("N") Then dgv1.Columns("N").Visible = False
            dgv1.ClearSelection()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub BtnLeeOrd_Click(sender As Object, e As EventArgs) Handles BtnLeeOrd.Click
        CargaOrderQuePosB()
    End Sub

    Private Sub BtnSep_Click(sender As Object, e As EventArgs) Handles BtnSep.Click
        SeparaVenta()
    End Sub

    Public Sub SeparaVenta()
        '' Obtiene el archivo Order9.Snp y copia los registros que coinciden con la separacion. Corrige los variables propagados, escribe el archivo nuevo y carga el reporte de registros con apuntadores incompletos
        bolV = False
        CargaOrderQuePosB()
        bolV = True

        Dim sw As Stopwatch = Stopwatch.StartNew()                                                 '' Inicia contador de tiempo empleado en la separacion

        If listOrderSepQue.Count <> 0 Then
            bolError = False
            ' An empty or non-numeric start becomes 1, and the next block raises it to 2 because
            ' the first line of the file is the header.
            If Not Integer.TryParse(TxbInicial.Text, intInicial) Then intInicial = 1                '' Se lee el registro inicial y si esta en cero se inicia en el segundo renglon
            If Not Integer.TryParse(TxbFinal.Text, intFinal) Then
                MsgBox("Error en Registro Final")
                Return
            End If

            ' When the two values add up to zero, for example both 0, nothing is separated and the
            ' timer label is not updated.
            If intInicial + intFinal <> 0 Then
                If intInicial <= 1 Then intInicial = 2
                ' Both values are 1-based row numbers in the grid's pointer order; the end is
                ' clamped to the line count.
                If intFinal > listOrderSepQue.Count Then intFinal = listOrderSepQue.Count

                TxbInicial.Text = intInicial
                TxbFinal.Text = intFinal
                ' This is the selected records plus the header: 2 to 10 gives 10.
                TxbTotalReg.Text = intFinal - intInicial + 2

                listRec.Clear()
                listRec.Add("Pntr    1stP    LstP")
                ' RemoveAt followed by Insert keeps the count, so the written file has as many
                ' lines as the blank list returned. Slot 0 gets the original header, and the
                ' following slots get the lines of table rows intInicial-1 through intFinal-1,
                ' found by their N, so each line stays with its row when the file is not in
                ' pointer order.
                listOrderT = GetListOrderBlank(intFinal + 2 - intInicial)                           '' Carga en la tabla temporal los registros que va a separar
                listOrderT.RemoveAt(0)
                listOrderT.Insert(0, listOrderSepQue(0))
                Dim cOrderT As Integer = 1
                For i As Integer = intInicial - 1 To intFinal - 1
                    listOrderT.RemoveAt(cOrderT)
                    listOrderT.Insert(cOrderT, listOrderSepQue(CInt(dtOrderSepQue.Rows(i)("N")) - 1))
                    cOrderT += 1
                Next
                ' Clone copies the columns only. The header row is imported first so it is row 0
                ' before sorting.
                dtOrderT = dtOrderSepQue.Clone
                dtOrderT.ImportRow(dtOrderSepQue.Rows(0))
                For i As Integer = intInicial - 1 To intFinal - 1                                                '' Carga en el datatable los registros de la venta en donde copia los registros y los agrega a la nueva tabla dtOrderT
                    dtOrderT.ImportRow(dtOrderSepQue.Rows(i))
                Next
                For i As Integer = 1 To dtOrderT.Rows.Count                                                          '' Inserta los numeros de renglon para la segunda columna por la que se va a ordenar antes de mostrar
                    dtOrderT.Rows(i - 1)("N") = i.ToString.PadLeft(5, "0"c)
                Next

                dtOrderT.DefaultView.Sort = "Pointer ASC"                                           '' Ordena por la columna 2 para que queden en orden original capturado en el POS
                dtOrderT = dtOrderT.DefaultView.ToTable

                ' Lookups below pass old pointer strings as keys and take column 0 of the found
                ' row as the new value. Clone keeps the column order from LoadOrders, so column 0
                ' is N, filled just above.
                idxOrderSepQue = BuildIndex(dtOrderT, 1)                                            ' indice (dictionary) sobre dtOrderT
                ' When ChkSep is checked, nothing is renumbered or written; the grid only shows
                ' the selected rows.
                If Not ChkSep.Checked Then
                    Dim i As Integer = 0                                                            '' cambiar fecha

                    '' escribir nueva fecha en el header
                    Dim strDia As String = DtpVenta.Value.ToString("MMddyy")
                    ' The header carries the date twice, at offsets 40 and 80, six characters
                    ' each. The line must be at least 86 characters long, or Remove throws outside
                    ' any Try.
                    listOrderT(i) = listOrderT(i).Remove(40, 6).Insert(40, strDia)
                    listOrderT(i) = listOrderT(i).Remove(80, 6).Insert(80, strDia)

                    '' Corrige los members de los renglones y lista los PLUS que quedan huerfanos.
                    For Each drwT As DataRow In dtOrderT.Rows
                        Try
                            If i <> 0 Then
                                Dim intTipo As Integer
                                ' A Tipo that is not numeric, or is 2 or more, marks an account
                                ' header, which only gets the next sequential pointer. Rows with
                                ' Tipo 0 or 1 have their links remapped.
                                If Not Integer.TryParse(drwT("Tipo").ToString.Trim, intTipo) Then
                                    i = i + 1                                                       '' si es encabezado cuenta el incremento
                                    ' With i = 12, Pointer becomes "00012", Rec "0012" and ExtRec
                                    ' "0". Rec goes back to offsets 0-3 of the line and ExtRec to
                                    ' offset 15.
                                    drwT("Pointer") = i.ToString.PadLeft(5, "0"c)                   '' actualiza apuntador 
                                    drwT("Rec") = drwT("Pointer").ToString.Substring(1, 4)          '' actualiza record
                                    drwT("ExtRec") = drwT("Pointer").ToString.Substring(0, 1)       '' actualiza extrecord
                                    listOrderT(i - 1) = listOrderT(i - 1).Remove(0, 4).Insert(0, drwT("Rec"))
                                    listOrderT(i - 1) = listOrderT(i - 1).Remove(15, 1).Insert(15, drwT("ExtRec"))
                                    Continue For
                                End If
                                If intTipo >= 2 Then
                                    i = i + 1                                                       '' si es encabezado cuenta el incremento
                                    drwT("Pointer") = i.ToString.PadLeft(5, "0"c)                   '' actualiza apuntador 
                                    drwT("Rec") = drwT("Pointer").ToString.Substring(1, 4)          '' actualiza record
                                    drwT("ExtRec") = drwT("Pointer").ToString.Substring(0, 1)       '' actualiza extrecord
                                    listOrderT(i - 1) = listOrderT(i - 1).Remove(0, 4).Insert(0, drwT("Rec"))
                                    listOrderT(i - 1) = listOrderT(i - 1).Remove(15, 1).Insert(15, drwT("ExtRec"))
                                    Continue For
                                End If
                                '' Verifica que los apuntadores de PLU0, PLU1 y PLU3 esten cubiertos
                                '' leer Primer Apuntador
                                If idxOrderSepQue.TryGetValue(drwT("1stTransPointer"), rwPlu) Then
                                    drwT("1stTransPointer") = rwPlu(0)
                                ElseIf Not drwT("1stTransPointer") = "00000" AndAlso Not drwT("1stTransPointer") = "     " Then
                                    ' Each entry is pointer, first link and last link separated by
                                    ' tabs, and is added only once. listRec(0) is the heading
                                    ' line, so a Count above 1 means at least one entry.
                                    If Not listRec.Contains(drwT("Pointer") & vbTab & drwT("1stTransPointer") & vbTab & drwT("LastTransPointer")) Then listRec.Add(drwT("Pointer") & vbTab & drwT("1stTransPointer") & vbTab & drwT("LastTransPointer"))
                                    bolError = True
                                End If

                                If idxOrderSepQue.TryGetValue(drwT("LastTransPointer"), rwPlu) Then
                                    drwT("LastTransPointer") = rwPlu(0)
                                ElseIf Not drwT("LastTransPointer") = "00000" AndAlso Not drwT("LastTransPointer") = "     " Then
                                    ' Entries are built from the current column values, so a link
                                    ' already remapped above shows its new value.
                                    If Not listRec.Contains(drwT("Pointer") & vbTab & drwT("1stTransPointer") & vbTab & drwT("LastTransPointer")) Then listRec.Add(drwT("Pointer") & vbTab & drwT("1stTransPointer") & vbTab & drwT("LastTransPointer"))
                                    bolError = True
                                End If

                                ' The row's own old pointer, built as on load, looked up to get its
                                ' new record number.
                                If idxOrderSepQue.TryGetValue((drwT("ExtRec") & drwT("Rec")).ToString.Trim.PadLeft(5, "0"c), rwPlu) Then
                                    drwT("Rec") = rwPlu(0).ToString.Substring(1, 4)
                                    drwT("ExtRec") = rwPlu(0).ToString.Substring(0, 1)
                                Else
                                    If Not listRec.Contains(drwT("Pointer") & vbTab & drwT("1stTransPointer") & vbTab & drwT("LastTransPointer")) Then listRec.Add(drwT("Pointer") & vbTab & drwT("1stTransPointer") & vbTab & drwT("LastTransPointer"))
                                    bolError = True
                                End If
                                ' Pointer is rebuilt from the new ExtRec and Rec so it matches
                                ' what is written to the line.
                                drwT("Pointer") = (drwT("ExtRec").ToString.Trim & drwT("Rec").ToString.Trim).PadLeft(5, "0"c)
                                listOrderT(i) = listOrderT(i).Remove(0, 4).Insert(0, drwT("Rec"))
                                listOrderT(i) = listOrderT(i).Remove(15, 1).Insert(15, drwT("ExtRec"))
                                ' Offsets 111 and 116 are the positions 112 and 117 read on load.
                                listOrderT(i) = listOrderT(i).Remove(111, 5).Insert(111, drwT("1stTransPointer"))
                                listOrderT(i) = listOrderT(i).Remove(116, 5).Insert(116, drwT("LastTransPointer"))

                            End If
                            ' Each row advances i by exactly one. Header rows increment i inside
                            ' their branch, and Continue For then skips this step; item rows reach
                            ' it here. A row that throws before this point leaves i unchanged.
                            i += 1
                        Catch ex As Exception
                            bolError = True
                        End Try
                    Next

                    ' ShowDialog blocks until that window is closed.
                    If listRec.Count > 1 Then FrmMsg.ShowDialog()   '' Si hay mas de un registro con apuntadores incompletos, imprime el mensaje e interrumpe el flujo en el FrmMsg
                    ' bolError is cleared here, so the file below is written and totals are read
                    ' from it even when broken links were listed.
                    bolError = False

                    If Not bolError Then

                        Try
                            ' This overwrites the output file using Encoding.Default, the
                            ' machine's ANSI code page. An error while writing is shown by the
                            ' Catch below, and the totals are then shown as zero.
                            Dim sw1 As New IO.StreamWriter(mStrOrdSourceFile, False, System.Text.Encoding.Default)
                            For Each strItem As String In listOrderT                                ''Lee la lista separada y la va guardando en el archivo
                                sw1.WriteLine(strItem)
                            Next
                            sw1.Close()
                            If ChkCrearBK.Checked Then                                              '' Crear respaldo BK de que
                                ' The embedded quote pairs make this one string name three paths:
                                ' the new queue file and both Pos-B entries. It splits that way
                                ' only when wrapped in one outer pair of quotes. The zip is named
                                ' BK plus strBKDate, the MMddyyyy sale date.
                                If AddToZip("c:\SepQue\BK" & strBKDate & ".zip", mStrOrdSourceFile & """ ""C:\SepQue\Pos-B"" ""C:\SepQue\Pos-B.xxx") Then
                                    ' 7-Zip exit code 1 is a non-fatal warning, so the archive is
                                    ' still created.
                                    If mExitCode = 1 Then MsgBox("Advertencia en Creacion de Archivo " & System.IO.Path.GetFileName("c:\SepQue\BK" & strBKDate & ".zip") & ControlChars.CrLf & ControlChars.CrLf & mStr7zMsg, vbExclamation)
                                Else
                                    MsgBox("Error en Archivo " & System.IO.Path.GetFileName("c:\SepQue\BK" & strBKDate & ".zip") & ControlChars.CrLf & ControlChars.CrLf & mStr7zMsgError, vbOKOnly)
                                    bolBKFile = False
                                End If
                            End If

                        Catch ex As Exception
                            MsgBox(ex.Message)
                            bolError = True
                        End Try

                    End If
                End If

                ' The grid is rebound to dtOrderT whether or not a file was written.
                DGVOrders.DataSource = Nothing                                              '' carga la tabla nueva en el DGV
                FormatoDgvOrder1(DGVOrders, Color.GreenYellow)
                DGVOrders.DataSource = dtOrderT
                FormatoDgvOrder1(DGVOrders, Color.GreenYellow)

                sw.Stop()                                                                   '' Para el watch e imprime tiempo 
                LblSepVta.Text = (sw.ElapsedMilliseconds / 1000).ToString("##,##0.000")

                If Not bolError Then
                    CalcVta(mStrOrdSourceFile)
                Else
                    LblOrdVta.Text = "Venta : " & (0).ToString("#,##0.00").PadLeft(12, " ")        '' actualiza venta 	
                    LblOrdIva.Text = "IVA: " & (0).ToString("#,##0.00").PadLeft(12, " ")           '' actualiza IVA
                    LblOrdTotalVta.Text = "Venta Total: " & (0).ToString("#,##0.00").PadLeft(12, " ")              '' actualiza venta total
                    LblOrdQue.Text = " "
                End If

            End If

        End If

    End Sub

    Private Sub BtnVta_Click(sender As Object, e As EventArgs) Handles BtnVta.Click
        CalcVta(mStrOrdSourceFile)
    End Sub

    ''' <summary>
    ''' Totals a queue file. Lines with type "1" at position 9 add their amount to the sale, and
    ''' lines with type "0" add their tax. A line shorter than a record's 122 characters, such as the
    ''' Ctrl-Z end-of-file line, is skipped.
    ''' </summary>
    Public Sub CalcVta(strFile As String)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Dim decVta As Decimal = 0
        Dim decIVA As Decimal = 0
        If IO.File.Exists(strFile) Then
            Try
                Dim strlines As String() = IO.File.ReadAllLines(strFile)
                For Each s In strlines
                    If s.Length < 122 Then Continue For
                    '' Calcula Venta  -----------------------------------------------------------------
                    If s.Substring(8, 1) = "1" Then
                        ' VB Or evaluates all three tests, so every type "1" line needs at least
                        ' 122 characters. A line is left out when positions 31-35 start with 9,
                        ' position 30 is "V", or position 122 is "f".
                        If Not (s.Substring(30, 5).StartsWith("9") Or s.Substring(29, 1) = "V" Or s.Substring(121, 1) = "f") Then
                            Dim dec As Decimal
                            ' The amount is at positions 70-77. TryParse uses the current culture
                            ' and gives 0 on failure, so an unreadable amount adds nothing.
                            Decimal.TryParse(s.Substring(69, 8), dec)
                            decVta += dec
                        End If
                    ElseIf s.Substring(8, 1) = "0" Then     '' Calcula IVA  (Total); desde el encabezado termina en el TS de Total
                        Dim dec As Decimal
                        ' The tax is at positions 54-61.
                        Decimal.TryParse(s.Substring(53, 8), dec)
                        decIVA += dec
                    End If
                Next
                '' Mostrar venta y total IVA
                LblOrdVta.Text = "Venta : " & decVta.ToString("#,##0.00").PadLeft(12, " ")        '' actualiza venta 	
                LblOrdIva.Text = "IVA: " & decIVA.ToString("#,##0.00").PadLeft(12, " ")           '' actualiza IVA
                ' Sale lines of 100.00 and 50.00 with a header tax of 24.00 show 150.00, 24.00 and
                ' 174.00, each padded to 12 characters.
                LblOrdTotalVta.Text = "Venta Total: " & (decVta + decIVA).ToString("#,##0.00").PadLeft(12, " ")              '' actualiza venta total
                LblOrdQue.Text = "Venta de " & System.IO.Path.GetFileName(strFile)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        sw.Stop()
        LblVta.Text = (sw.ElapsedMilliseconds / 1000).ToString("##,##0.000")
    End Sub

    Private Sub BtnVtaOrder9_Click(sender As Object, e As EventArgs) Handles BtnVtaOrder9.Click
        CalcVta(mStrQueFile)
    End Sub

    Private Sub GetFileVersionInfo()
        Dim strAssemblyPath As String
        strAssemblyPath = System.Reflection.Assembly.GetExecutingAssembly.Location
        lblVer.Text = System.Diagnostics.FileVersionInfo.GetVersionInfo(strAssemblyPath).FileVersion
    End Sub

    ''' <summary>
    ''' The zip name and the checkbox text follow the sale date.
    ''' </summary>
    Private Sub DtpVenta_ValueChanged(sender As Object, e As EventArgs) Handles DtpVenta.ValueChanged
        strBKDate = DtpVenta.Value.ToString("MMddyyyy")
        ChkCrearBK.Text = "Crear BK" & strBKDate & ".ZIP"
    End Sub

    Private Sub TxbServerName_TextChanged(sender As Object, e As EventArgs) Handles TxbServerName.TextChanged
        strServerName = TxbServerName.Text
    End Sub
End Class
