' Builds the display rows for a product summary from the form's info table. Every row's margin and
' volume columns are summed into a TOTAL row, and rows with ProductID 1 or 4 are summed into a
' Gasoline row. Blank separator rows, the Gasoline row and the TOTAL row are then written into the
' table passed in. Rows with ProductID 0 act as blank separators, so any already in the info table
' are removed before summing.
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.ComponentModel
Imports Syncfusion.Drawing
Imports System.Drawing.Drawing2D

Namespace GalneNia
Partial Public Class frmMain1
    Inherits Syncfusion.Windows.Forms.MetroForm

    ''' <summary>
    ''' Source table whose rows are summed; its ProductID 0 rows are deleted on each call to
    ''' dtsInfoCombinado.
    ''' </summary>
    Private dtsInfo As New dtsMyInfo.MyInfoDataTable
    ''' <summary>
    ''' Cleared when dtsInfoCombinado starts and set only after it appends the TOTAL row, so an
    ''' exception part way through leaves it False.
    ''' </summary>
    Private flagAcomodarGrillas As Boolean


    '____________________________________________________________________________________
    '
    Sub dtsInfoCombinado(ByRef dts As dtsMyInfo.MyInfoDataTable)
        '====================================================================================
        '
        Dim iRow As dtsMyInfo.MyInfoRow
        Dim rowTotal As dtsMyInfo.MyInfoRow
        Dim rowGasoline As dtsMyInfo.MyInfoRow
        Dim i, j As Integer
        Dim rowAuxDeleted As Integer
        Dim rowLimit As Integer

        ' The sum columns of the Gasoline and TOTAL rows start at zero so the additions below
        ' begin from a known value; the MarginCtsGalon columns are zeroed but never summed here.
        rowGasoline = dts.NewMyInfoRow()
        rowGasoline.Volume = 0
        rowGasoline.VolumeDelta = 0
        rowGasoline.VolumeRecom = 0
        rowGasoline.Marge = 0.0F
        rowGasoline.MargeDelta = 0.0F
        rowGasoline.MargeRecom = 0.0F
        rowGasoline.MarginCtsGalon = 0.0F
        rowGasoline.MarginCtsGalonDelta = 0.0F
        rowGasoline.MarginCtsGalonRecom = 0.0F
        rowGasoline.ProductID = 0
        rowGasoline.ProductName = "Gasoline"
        rowAuxDeleted = 0

        iRow = dts.NewMyInfoRow()
        iRow.ProductID = 0

        ' For Company total
        rowTotal = dts.NewMyInfoRow()
        rowTotal.ProductID = 0
        rowTotal.ProductName = "TOTAL"
        rowTotal.Marge = 0.0F
        rowTotal.MargeDelta = 0.0F
        rowTotal.MargeRecom = 0.0F

        rowTotal.MarginCtsGalon = 0.0F
        rowTotal.MarginCtsGalonDelta = 0.0F
        rowTotal.MarginCtsGalonRecom = 0.0F

        rowTotal.VolumeDelta = 0
        rowTotal.Volume = 0
        rowTotal.VolumeRecom = 0

        flagAcomodarGrillas = False

        '==============================================================================
        '=============  BORRAMOS LOS DE PRODUCTID = 0 POR LAS DUDAS
        i = 0
        j = dtsInfo.Rows.Count
        ' After each delete, i becomes -1 and then 0, so the scan restarts from the top with a
        ' smaller bound, because the remaining rows have shifted down one index.
        While (i < j)
            If dtsInfo.Rows.Item(i).Item("ProductID") = 0 Then
                dtsInfo.Rows.Item(i).Delete()
                j = j - 1
                i = -1
            End If
            i = i + 1
        End While
        '==============================================================================
        '=============  TOTAL
        '
        i = 0
        j = 0

        Dim vInfoRowsCount As Boolean = False
        ' Sets the last index scanned for gasoline rows. With exactly 2 rows, both are scanned
        ' (rowLimit 1); otherwise the last row is skipped, e.g. 5 rows give rowLimit 3, so indexes
        ' 0 to 3 are scanned. With 1 row, rowLimit is -1 and nothing is scanned.
        If dtsInfo.Rows.Count = 2 Then
            rowLimit = 1
            vInfoRowsCount = True
        Else
            rowLimit = dtsInfo.Rows.Count - 2
        End If

        ' Every remaining row, including any the gasoline scan skips, feeds the TOTAL sums.
        While (i < (dtsInfo.Rows.Count - 0))
            rowTotal.Marge = NZ(rowTotal.Marge, 0) + NZ(dtsInfo.Rows.Item(i).Item("Marge"), 0)
            rowTotal.MargeDelta = NZ(rowTotal.MargeDelta, 0) + NZ(dtsInfo.Rows.Item(i).Item("MargeDelta"), 0)
            rowTotal.MargeRecom = NZ(rowTotal.MargeRecom, 0) + NZ(dtsInfo.Rows.Item(i).Item("MargeRecom"), 0)
            rowTotal.Volume = NZ(rowTotal.Volume, 0) + NZ(dtsInfo.Rows.Item(i).Item("Volume"), 0)
            rowTotal.VolumeDelta = NZ(rowTotal.VolumeDelta, 0) + NZ(dtsInfo.Rows.Item(i).Item("VolumeDelta"), 0)
            rowTotal.VolumeRecom = NZ(rowTotal.VolumeRecom, 0) + NZ(dtsInfo.Rows.Item(i).Item("VolumeRecom"), 0)
            i = i + 1
        End While

        '==============================================================================
        '=============  GASOLINE
        '
        i = 0
        While (i <= rowLimit)

            If dtsInfo.Rows.Item(i).Item("ProductID") = 1 Or
               dtsInfo.Rows.Item(i).Item("ProductID") = 4 Then

                ' j and rowAuxDeleted count the same matches; j decides whether the Gasoline row
                ' is written and rowAuxDeleted gives its index.
                j = j + 1

                rowGasoline.Volume = NZ(rowGasoline.Volume, 0) + NZ(dtsInfo.Rows.Item(i).Item("Volume"), 0)
                rowGasoline.VolumeDelta = NZ(rowGasoline.VolumeDelta, 0) + NZ(dtsInfo.Rows.Item(i).Item("VolumeDelta"), 0)
                rowGasoline.VolumeRecom = NZ(rowGasoline.VolumeRecom, 0) + NZ(dtsInfo.Rows.Item(i).Item("VolumeRecom"), 0)

                rowGasoline.Marge = NZ(rowGasoline.Marge, 0) + NZ(dtsInfo.Rows.Item(i).Item("Marge"), 0)
                rowGasoline.MargeDelta = NZ(rowGasoline.MargeDelta, 0) + NZ(dtsInfo.Rows.Item(i).Item("MargeDelta"), 0)
                rowGasoline.MargeRecom = NZ(rowGasoline.MargeRecom, 0) + NZ(dtsInfo.Rows.Item(i).Item("MargeRecom"), 0)

                rowAuxDeleted = rowAuxDeleted + 1

            End If

            'MARGEN POR PRODUCTO UNICAMENTE 
            If dtsInfo.Rows.Item(i).Item("ProductID") = 5 Then

                ' Each ProductID 5 row gets a blank separator inserted into dts directly after its
                ' own index.
                iRow = dts.NewMyInfoRow()
                iRow.ProductID = 0
                dts.Rows.InsertAt(iRow, i + 1)

                iRow = Nothing

            End If


            i = i + 1

        End While

        '==============================================================================
        '=============  GASOLINE
        If j = 2 Then

            'Blank Row
            iRow = dts.NewMyInfoRow()
            iRow.ProductID = 0
            ' Only with exactly two matches: the blank goes in at rowAuxDeleted, then the Gasoline
            ' row at the same index pushes it down, e.g. Gasoline at 2 and the blank at 3. When
            ' the source had exactly 2 rows, the blank is omitted.
            If (vInfoRowsCount = False) Then
                dts.Rows.InsertAt(iRow, rowAuxDeleted)
            End If

            dts.Rows.InsertAt(rowGasoline, rowAuxDeleted)

        End If

        'agregado por requerimiento nuevo
        iRow = dts.NewMyInfoRow()
        iRow.ProductID = 0

        ' A blank separator and then the TOTAL row always end the table, so TOTAL is its last row.
        dts.Rows.Add(iRow)
        iRow = Nothing

        dts.Rows.Add(rowTotal)
        flagAcomodarGrillas = True

    End Sub

End Class
End Namespace
