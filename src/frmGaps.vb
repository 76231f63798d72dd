' Lists every calendar date from _fecha up to today that has no rows in VOLUME_OBJ, VOLUME, PRICE
' or COST, one row per missing date and table. The form closes itself when there are no gaps.
' _fecha must be set before the form loads.
Namespace GalneNia
Public Class frmGaps

    Public _fecha As Date

    Private Sub frmGaps_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each union branch builds its date series from its own user-variable counter, numbered
        ' across MODEL rows. So the number of days checked can never exceed the MODEL row count.
        Dim dat As DataTable = BD.ConsultView("set @i = -1;  SET @i2 = -1;  SET @i3 = -1;  SET @i4 = -1;  SELECT  DATE1 AS MISSING, 'VOLUME_OBJ' AS 'TYPE' from  ( SELECT DATE(ADDDATE('" & AssembleDate(_fecha) & "', INTERVAL @i:=@i+1 DAY)) AS date1 from MODEL  HAVING @i < DATEDIFF(now(), '" & AssembleDate(_fecha) & "')) as tab2  WHERE tab2.DATE1 Not IN (SELECT DISTINCT  Date FROM VOLUME_OBJ WHERE DATE >= '" & AssembleDate(_fecha) & "')  UNION  Select  DATE1, 'VOLUME'  from  ( SELECT DATE(ADDDATE('" & AssembleDate(_fecha) & "', INTERVAL @i2:=@i2+1 DAY)) AS date1 from MODEL  HAVING @i2 < DATEDIFF(now(), '" & AssembleDate(_fecha) & "')) as tab2  WHERE tab2.DATE1 Not IN (SELECT DISTINCT  Date FROM VOLUME WHERE DATE >= '" & AssembleDate(_fecha) & "')  UNION  Select  DATE1, 'PRICE'  from  ( SELECT DATE(ADDDATE('" & AssembleDate(_fecha) & "', INTERVAL @i3:=@i3+1 DAY)) AS date1 from MODEL  HAVING @i3 < DATEDIFF(now(), '" & AssembleDate(_fecha) & "')) as tab2  WHERE tab2.DATE1 Not IN (SELECT DISTINCT  Date FROM PRICE WHERE DATE >= '" & AssembleDate(_fecha) & "')  UNION  Select  DATE1, 'COST'  from  ( SELECT DATE(ADDDATE('" & AssembleDate(_fecha) & "', INTERVAL @i4:=@i4+1 DAY)) AS date1 from MODEL  HAVING @i4 < DATEDIFF(now(), '" & AssembleDate(_fecha) & "')) as tab2  WHERE tab2.DATE1 Not IN (SELECT DISTINCT  Date FROM COST WHERE DATE >= '" & AssembleDate(_fecha) & "')  ORDER BY MISSING, `TYPE`;")
        ' When nothing is missing, the form closes during Load and is never shown with an empty
        ' grid.
        If dat.Rows.Count = 0 Then Me.Close() Else DataGridView1.DataSource = dat
    End Sub

End Class
End Namespace
