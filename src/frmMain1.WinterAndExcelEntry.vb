' Loads a day's prices, volumes and costs from the sheets of an Excel workbook into the database,
' then smooths volume anomalies and recomputes volume targets per station and product.
' AbrirExcelPricing drives the flow: it validates the entry date, passes each product sheet to
' data_entry, opens a hidden Excel instance with the winter.dorvanex workbook, and calls
' winter_Fix_Anomalies for every station and product whose model flag is set. winter_Fix_Anomalies
' relies on the shared Excel fields being open and runs a workbook macro for forecasting. The
' remaining helpers pick a file, open one through the shell, and update a model's target volume.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Shared by AbrirExcelPricing, which opens and releases them, and winter_Fix_Anomalies, which
    ''' fills cells and runs the macro; they are only valid between those two points.
    ''' </summary>
    Dim xlappl As Excel.Application
    Dim xlBook As Excel.Workbook
    Dim xlworksheet As Excel.Worksheet
    ''' <summary>
    ''' Lookup used by data_entry: rows are filtered on brand_name and the station id is read from
    ''' the first column. It must be filled before data_entry runs.
    ''' </summary>
    Dim tbKC4DataEntry As DataTable
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Averages Volume over rows falling on the same weekday as date1, keeping only non-null values
    ''' within 20% of avg. For example, with avg 100 and same-weekday volumes 90, 130 and 110, the
    ''' value 130 exceeds 120 and is dropped, so (90+110)/2 = 100 is returned. Returns 0 when no row
    ''' qualifies.
    ''' </summary>
    Public Function calcWinterAverageN(ByVal tb As DataTable, ByVal date1 As Date, ByVal avg As Double) As Integer
        Dim SumKC, NN, i As Integer
        Dim fecha_aux As Date
        For i = 0 To tb.Rows.Count - 1
            fecha_aux = tb.Rows(i)("Date")
            ' NZ with -1 skips null volumes; a stored volume of exactly -1 is skipped too.
            If date1.DayOfWeek = fecha_aux.DayOfWeek And NZ(tb.Rows(i)("Volume"), -1) <> -1 Then
                If tb.Rows(i)("Volume") < avg * 0.8 Or tb.Rows(i)("Volume") > avg * 1.2 Then
                    Continue For
                End If
                SumKC = SumKC + tb.Rows(i)("Volume")
                NN = NN + 1

            End If
        Next
        If NN = 0 Then
            Return 0
        End If
        Return SumKC / NN
    End Function

    ''' <summary>
    ''' Runs two passes over the volume history of one station and product. The first pass replaces
    ''' outlier volumes with a weekday average. The second pass computes a target per day, through
    ''' the Excel macro or a 7-day average, and stores it with UpdateTarget.
    ''' </summary>
    Public Sub winter_Fix_Anomalies(ByVal eds As Integer, ByVal Product_ID As Integer, ByVal date1 As Date, ByVal date2 As Date)
        Dim date_aux As Date
        date_aux = date1
        Dim tba As DataTable
        Dim cont As Integer = 0
        ' date1 is moved back 28 days, and the query subtracts 28 more. The fetched history
        ' therefore starts 56 days before the original date1, so every window in the first pass
        ' has up to 28 prior days.
        date1 = DateAdd("d", -28, date_aux)
        tba = BD.ConsultView("select Date,Volume from VOLUME where  EDS_ID=" & eds & " and Product_ID=" & Product_ID & " and Date >= '" & AssembleDate(DateAdd("d", -28, date1)) & "' and Date < '" & AssembleDate(date2) & "' order by Date ")
        Dim NN, avg As Integer
        Dim tb2 As DataTable
        Dim Fila() As DataRow = New DataRow(1) {}
        Dim value As Double, dif As Single
        Dim dv_aux As DataView
        Do Until date1 > date2
            ' The window holds the 28 days before date1. It is built on the in-memory table, so
            ' corrections made for earlier days feed into later windows.
            dv_aux = New DataView(tba, "Date >= '" & DateAdd("d", -28, date1) & "' and Date < '" & date1 & "'", "", DataViewRowState.CurrentRows)
            tb2 = dv_aux.ToTable()
            NN = calcWinterAverage(tb2, date1)
            ' The rough average from calcWinterAverage becomes the reference for the 20% band in
            ' calcWinterAverageN.
            NN = calcWinterAverageN(tb2, date1, NN)
            Fila = tba.Select("Date='" & AssembleDate(date1) & "'")
            If Fila.Length > 0 And NN > 0 Then
                ' A day outside 80–120% of the weekday average is overwritten in memory and its
                ' AVG1 column is set in the database. The stored Volume column is not changed.
                If NZ(Fila(0)("Volume"), 0) < NN * 0.8 Or NZ(Fila(0)("Volume"), 0) > NN * 1.2 Then
                    value = NZ(Fila(0)("Volume"), 0)
                    Fila(0)("Volume") = NN
                    BD.ConsultUpdate("VOLUME", "AVG1=  " & CStr(NN), "EDS_ID=" & eds & " and Product_ID=" & Product_ID & " and Date='" & AssembleDate(date1) & "'")
                Else
                End If
                tba.AcceptChanges()
            End If
            date1 = oneDaymore(date1)
        Loop
        dif = 0
        cont = 0
        avg = 0
        ' Second pass: it starts at the original date1, using the history corrected by the first
        ' pass.
        Do Until date_aux > date2
            dv_aux = New DataView(tba, "Date >= '" & DateAdd("d", -28, date_aux) & "' and Date < '" & date_aux & "'", "", DataViewRowState.CurrentRows)
            tb2 = dv_aux.ToTable()
            Dim ctl_aux As ctlMain = New ctlMain
            ctl_aux.SetEDS_ID(eds)
            ' Windows with fewer than 28 rows cannot fill the 28 input cells of the worksheet, so
            ' they fall back to the average volume of the previous 7 days.
            If tb2.Rows.Count < 28 Then
                avg = NZ(ctl_aux.returnAVGVolumen(DateAdd("d", -7, date_aux), date_aux, Product_ID).Rows(0)(0), 0)
            Else
                avg = 0
                Try
                    With xlBook
                        With .Worksheets("WorkSht_DORVANEX")

                            ' Before the new run, the previous results in columns D and G are
                            ' copied to C and F.
                            .Range("C6").Value = .Range("D6").Value
                            .Range("C7").Value = .Range("D7").Value
                            .Range("C8").Value = .Range("D8").Value
                            For z = 11 To 17
                                .Range("F" & z).Value = .Range("G" & z).Value
                            Next
                        End With
                        With .Worksheets("Data")
                            .Range("B11", "B45").ClearContents
                            ' Copies the first 28 rows of the window into Data!B11:B38. The else
                            ' branch guarantees there are at least 28 rows.
                            For z = 0 To 27
                                .Range("B" & CStr(z + 11)).Value = tb2.Rows(z)("Volume")
                            Next
                        End With
                        .Application.Run("CaculateForecastingFactors")
                        With .Worksheets("WorkSht_DORVANEX")
                            ' G46 holds the macro's result. Assigning it to the Integer avg rounds
                            ' it.
                            avg = .Range("G46").Value
                        End With
                    End With
                Catch ex As Exception
                    avg = NZ(ctl_aux.returnAVGVolumen(DateAdd("d", -7, date_aux), date_aux, Product_ID).Rows(0)(0), 0)
                End Try
            End If
            cont = cont + 1
            ctl_aux.UpdateTarget(avg, date_aux, Product_ID)

            date_aux = oneDaymore(date_aux)
        Loop

    End Sub
    ''' <summary>
    ''' Loads the four product sheets from one workbook file and then runs anomaly correction for
    ''' the entry date.
    ''' </summary>
    Public Sub AbrirExcelPricing(ByVal archivo As String)
        Dim dt As New DataTable
        Dim dt_entry As Date
        ' The entry date is built from row 4, columns 1–3, with day and month swapped according to
        ' Utilities.DayMonthYear.
        If Me.AssemblyXLSfile(dt, archivo, "Corriente") Then
            If Utilities.DayMonthYear Then
                dt_entry = dt.Rows(4).Item(1) & "/" & dt.Rows(4).Item(2) & "/" & dt.Rows(4).Item(3)
            Else
                dt_entry = dt.Rows(4).Item(2) & "/" & dt.Rows(4).Item(1) & "/" & dt.Rows(4).Item(3)
            End If

            ' Loading stops if prices already exist for that day, or if the previous day has none.
            ' This keeps days contiguous and loaded only once.
            If ctl.verificarDiaPresente(dt_entry) Then
                MsgBox("Ya se cargaron los precios de este dia")
                Exit Sub
            End If
            If Not ctl.verificarDiaAnterior(dt_entry) Then
                MsgBox("No hay precios cargados para el dia anterior.")
                Exit Sub
            End If
            data_entry(dt, 1)
        Else
            MsgBox("Hubo Problemas habriendo el Libro de Excel.")
            Exit Sub
        End If
        ' The same DataTable is reused for the EXTRA, DSL and GNV sheets, which become products 2,
        ' 3 and 4.
        If Me.AssemblyXLSfile(dt, archivo, "EXTRA") Then
            data_entry(dt, 2)
        End If
        If Me.AssemblyXLSfile(dt, archivo, "DSL") Then
            data_entry(dt, 3)
        End If
        If Me.AssemblyXLSfile(dt, archivo, "GNV") Then
            data_entry(dt, 4)
        End If

        xlappl = New Excel.Application
        Try
        With xlappl
            .Visible = False
            xlBook = .Workbooks.Open(AppDomain.CurrentDomain.BaseDirectory & "winter.dorvanex")
            xlworksheet = xlBook.Worksheets("WorkSht_DORVANEX")
        End With

        Dim dt_Stations As DataTable
        Dim eds As Integer
        dt_Stations = BD.ConsultView("select distinct EDS_ID from VOLUME")
        Dim dr As DataRow
        For i As Integer = 0 To dt_Stations.Rows.Count - 1
            eds = dt_Stations.Rows(i).Item(0)
            ' KC_P1 to KC_P4 are per-product flags. Only a value of 1 triggers
            ' winter_Fix_Anomalies, with the entry date as both start and end.
            Dim tbmodel As DataTable = BD.ConsultView("SELECT  M.KC_P1, M.KC_P2, M.KC_P3, M.KC_P4 FROM MODEL M WHERE M.EDS_ID=" & eds & " and KC_ID=EDS_ID")
            Dim Deny(4) As Boolean
            For cont = 1 To 4
                If tbmodel.Rows.Count > 0 Then

                    dr = tbmodel.Rows(0)
                    If Not IsDBNull(dr.Item("KC_P" & CStr(cont))) And NZ(dr.Item("KC_P" & CStr(cont)), 0) = 1 Then
                        Me.winter_Fix_Anomalies(eds, cont, dt_entry, dt_entry)
                    Else
                        Deny(cont) = False
                    End If

                End If
            Next

        Next
        Finally
        If Me.xlBook IsNot Nothing Then
        With Me.xlBook
            .Close(False)
        End With
        End If
        Me.xlworksheet = Nothing
        Me.xlBook = Nothing
        Me.xlappl.Quit()
        Me.xlappl = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Reads a sheet laid out in blocks of five rows starting at row 8. Row r holds station names
    ''' across the columns, r+1 out-of-stock, r+2 volume and r+3 cost. With 23 rows, blocks start at
    ''' 8, 13 and 18; 23 ends the loop.
    ''' </summary>
    Public Sub data_entry(ByVal tb As DataTable, ByVal productID As Integer)
        Dim dt_entry As Date
        If Utilities.DayMonthYear Then
            dt_entry = tb.Rows(4).Item(1) & "/" & tb.Rows(4).Item(2) & "/" & tb.Rows(4).Item(3)
        Else
            dt_entry = tb.Rows(4).Item(2) & "/" & tb.Rows(4).Item(1) & "/" & tb.Rows(4).Item(3)
        End If

        Dim eds_id As Integer = 0
        Dim row_current As Integer = 8
        Dim tb_cadena As DataTable = New DataTable
        Dim dc As DataColumn = New DataColumn
        dc.DataType = System.Type.GetType("System.Int32")
        dc.ColumnName = "KC"
        tb_cadena.Columns.Add(dc)

        Dim drCadena As DataRow
        Dim dv As DataView = tbKC4DataEntry.DefaultView.Table.DefaultView
        Dim respuesta As String = ""
        Dim voy_al_carajo As Boolean = False
        Do Until row_current >= tb.Rows.Count - 1
            ' A block whose first name cell is empty is skipped. Within a block, the first empty
            ' name cell ends that row.
            If (NZ(tb.Rows(row_current).Item(1), "")) <> "" Then

                For i As Integer = 1 To tb.Columns.Count - 1
                    If (NZ(tb.Rows(row_current).Item(i), "")) = "" Then
                        Exit For
                    End If
                    voy_al_carajo = False
                    ' Single quotes are doubled so names containing apostrophes do not break the
                    ' RowFilter expression.
                    dv.RowFilter = "[brand_name] = '" & Replace(CStr(tb.Rows(row_current).Item(i)), "'", "''") & "'"
                    If dv.Count > 0 Then

                        eds_id = NZ(dv.Item(0).Row.Item(0), 0)

                        Dim dv2 As DataView
                        ' tb_cadena records every station id already seen in this sheet. A repeat
                        ' sets voy_al_carajo.
                        If tb_cadena.Rows.Count > 0 Then
                            dv2 = tb_cadena.DefaultView.Table.DefaultView
                            dv2.RowFilter = "[KC] = " & eds_id
                            If dv2.Count > 0 Then
                                voy_al_carajo = True
                            End If
                        End If
                        drCadena = tb_cadena.NewRow
                        drCadena(0) = eds_id
                        tb_cadena.Rows.Add(drCadena)
                        drCadena = Nothing
                    Else

                        dv.RowFilter = "[brand_name] = '" & Replace(CStr(tb.Rows(row_current).Item(i)), "'", "''") & "'"
                        If dv.Count > 0 Then
                            eds_id = -1
                        Else
                            eds_id = 0

                        End If

                    End If
                    'No hizo la data entry correcta
                    If i > 1 And voy_al_carajo Then
                        eds_id = -1
                    End If
                    If eds_id <> 0 And eds_id <> -1 Then
                        ctl.SetEDS_ID(eds_id)
                        Dim outofstock As Integer
                        Try
                            ' A missing out-of-stock cell, or a read past the last row, becomes
                            ' -1, and then no price is inserted.
                            outofstock = NZ(tb.Rows(row_current + 1).Item(i), -1)
                        Catch ex As Exception
                            outofstock = -1
                        End Try
                        If Not (outofstock = -1) And outofstock.ToString.Length > 0 And Not voy_al_carajo Then
                            respuesta = respuesta & ctl.InsertPrice(tb.Rows(row_current).Item(i), productID, dt_entry, eds_id, CStr(outofstock))
                        Else
                        End If
                        If NZ(tb.Rows(row_current + 2).Item(i), -1) <> -1 Then
                            ctl.InsertVolume(productID, dt_entry, CStr(tb.Rows(row_current + 2).Item(i)))
                        Else
                            ' Missing volume or cost is reported only for the first column of the
                            ' block.
                            If i = 1 Then
                                respuesta = respuesta & "La estacion : " & tb.Rows(row_current).Item(i) & " debe de tener volumen" & vbCrLf
                            End If

                        End If
                        If NZ(tb.Rows(row_current + 3).Item(i), -1) <> -1 Then
                            ctl.InsertCost(productID, dt_entry, CStr(tb.Rows(row_current + 3).Item(i)))
                        Else
                            If i = 1 Then
                                respuesta = respuesta & "La estacion : " & tb.Rows(row_current).Item(i) & " debe de tener costo" & vbCrLf
                            End If
                        End If

                    Else
                        ' Unknown station names are reported only for product 1, so they appear
                        ' once rather than once per sheet.
                        If productID = 1 And eds_id = 0 Then
                            respuesta = respuesta & "No se encontro la estacion: " & tb.Rows(row_current).Item(i) & vbCrLf
                        End If
                    End If
                Next
            End If
            row_current += 5
        Loop
        If respuesta.Length > 0 Then
        End If

    End Sub
    ''' <summary>
    ''' Returns True on success. On an exception it shows the message, clears the passed file path
    ''' and returns False, which makes AbrirExcelPricing stop.
    ''' </summary>
    Public Function AssemblyXLSfile(ByRef tb As DataTable, ByRef SLibro As String, ByVal sHoja As String) As Boolean


        Try
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            SLibro = ""
            Return False
        End Try

    End Function

    Private Function Openfile(ByVal arch As String) As Short
        Dim retval As Short
        Dim handle As Integer
        handle = 123456
        Dim operation As String = "Open"
        Dim parameters As String = ""
        Dim directory As String = ""

        ' Passes the "Open" verb to ShellExecute and returns its result.
        retval = ShellExecute(handle, operation, arch, parameters, directory, 3)
        Return retval
    End Function


    ''' <summary>
    ''' Shows a file dialog for a single existing .xls or .xlsx file and returns the chosen path, or
    ''' an empty string on cancel. ruta and archactual preset the folder and file name.
    ''' </summary>
    Public Function Selectfile(ByVal DoctoUbicacionfisicaCuadroDeTexto As String, ByVal archactual As String, Optional ByVal ruta As String = "") As String
        Dim FD As OpenFileDialog
        Dim selectedFile As String

        FD = New OpenFileDialog
        FD.Filter = "Excel 2003 or lower files (*.xls)|*.xls|Excel 2007 files (*.xlsx) |*.xlsx"
        selectedFile = ""
        FD.CheckFileExists = True
        FD.CheckPathExists = True
        FD.Multiselect = False


        If ruta <> "" Then
            FD.InitialDirectory = ruta
        End If
        If archactual <> "" Then
            FD.FileName = archactual
        End If

        Dim resp As DialogResult
        resp = FD.ShowDialog()

        If resp = Windows.Forms.DialogResult.OK Then
            selectedFile = FD.FileName
            Return selectedFile
        Else
            Return ""
        End If

    End Function

    Private Sub butUpdateModelVolOBJ_Click(sender As Object, e As EventArgs) Handles butUpdateModelVolOBJ.Click
        ' AndAlso keeps the value from being parsed on an empty box.
        Dim volObj As Double
        ' Only a positive number is accepted. The text itself, not volObj, is passed on, together
        ' with the product and the date range.
        If txtAvg_Volume.Text.Length > 0 AndAlso Double.TryParse(txtAvg_Volume.Text, volObj) AndAlso volObj > 0 Then
            ctl.UpdateMODELVolObj(cboProducts.SelectedValue, txtAvg_Volume.Text, fromDTP.Value, ToDTP.Value, False)
        Else
            MsgBox("Por favor llene la casilla de texto.")
        End If
    End Sub
End Class
End Namespace
