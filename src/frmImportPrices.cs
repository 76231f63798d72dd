/*
 * Imports fuel prices from a chosen Excel sheet and rebuilds the PRICE table from them. The sheet
 * rows are checked against today and the latest stored price date, loaded into the PRICE_INTER
 * staging table, linked to outlets through OUTL, and split into one PRICE row per product column
 * with a positive price. Gaps between the latest price in PResult and the earliest price in the
 * rebuilt table are then filled day by day with repeated prices. Finally PRICE is exported to
 * PRICE.csv and loaded back through a LOAD DATA statement. The steps must run in this order
 * because each one reads what the previous one wrote.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.Data.OleDb;
using System.IO;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace GalneNia
{
    public partial class frmImportPrices : Form
    {

        public void NewUploadPrice()
        {
            // The Excel file path comes from TextBox2 and the sheet name from TextBox3, and both
            // are read when the method is called.
            string xlsfilename = TextBox2.Text;
            string strConnection;

            DataSet ds = new DataSet();
            // The ACE provider opens .xlsx workbooks; with no HDR setting the first row of the
            // read range is used as the column names.
            strConnection = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + xlsfilename + ";Extended Properties=Excel 12.0;";

            OleDbConnection objConn = new OleDbConnection(strConnection);
            OleDbDataAdapter objAdap = new OleDbDataAdapter();
            OleDbCommand ObjCmd = new OleDbCommand();
            ObjCmd.Connection = objConn;
            // Removing ']' keeps the sheet name from closing the bracket early. The range A3:ZZ
            // skips the first two sheet rows, so row 3 supplies headers such as "Fecha" and "COD
            // SPDS".
            ObjCmd.CommandText = "SELECT * FROM [" + TextBox3.Text.Replace("]", "") + "$A3:ZZ]";
            objAdap.SelectCommand = ObjCmd;

            try
            {
                // The adapter opens and closes the connection itself; rows land in a table named
                // PRICE_INTER, which is later matched by name in Update.
                objAdap.Fill(ds, "PRICE_INTER");
                DateTime strLPriceDate;
                try
                {
                    // The newest date already in PRICE is the lower bound for the uploaded dates;
                    // a failure here or in the checks below ends in the generic date message at
                    // the inner catch.
                    strLPriceDate = Conversions.ToDate(BD.ConsultView("select max(date) from PRICE").Rows[0][0]);
                    var loopTo1 = ds.Tables[0].Rows.Count - 1;
                    for (int i = 0; i <= loopTo1; i++)
                    {
                        // Every row's Fecha must parse as a date; the first bad row stops the
                        // whole import before anything is written.
                        if (!Information.IsDate(RuntimeHelpers.GetObjectValue(ds.Tables[0].Rows[i]["Fecha"])))
                        {
                            Interaction.MsgBox("There is a incorrect format in the dates: " + ds.Tables[0].Rows[i]["Fecha"], MsgBoxStyle.OkOnly);
                            return;
                        }

                        // Dates after today are rejected; today itself passes.
                        if (Operators.ConditionalCompareObjectGreater(ds.Tables[0].Rows[i]["Fecha"], DateAndTime.Today, false))
                        {
                            Interaction.MsgBox("You are trying to upload prices from " + ds.Tables[0].Rows[i]["Fecha"] + ", please check the dates at the excel file", MsgBoxStyle.OkOnly);
                            return;
                        }

                        // Only dates strictly earlier than the stored maximum are rejected, so
                        // re-uploading the latest day is allowed.
                        if (Operators.ConditionalCompareObjectLess(ds.Tables[0].Rows[i]["Fecha"], strLPriceDate, false))
                        {
                            Interaction.MsgBox("The last date already in the system is " + Conversions.ToString(strLPriceDate) + "\rYou are trying to upload prices from " + ds.Tables[0].Rows[i]["Fecha"] + "\r" + "Please check consistency", MsgBoxStyle.OkOnly);
                            return;
                        }
                    }
                }
                catch (Exception ex1)
                {
                    // ProjectData calls keep the Visual Basic Err state in step with the
                    // exception; the import returns without touching any table.
                    ProjectData.SetProjectError(ex1);
                    var ex = ex1;
                    Interaction.MsgBox("Check the dates in the excel file!!!", MsgBoxStyle.OkOnly);
                    ProjectData.ClearProjectError();
                    return;
                }

                // Staging is emptied first so only this sheet's rows are linked and split below.
                BD2.ConsultDelete("PRICE_INTER where 1=1");
                // COD_SPDS, COND_CLI1, BANDERA,NOMBRE,DIRECCION, ZONA, DEPARTAMENTO,FECHA, HORA,S_DIESEL, SUPER, DIESEL, REGULAR, LPG, S_DIESEL1, SUPER1, DIESEL1, REGULAR1, LPG1, OBS

                string File;
                string sql;
                string Insert;
                OleDbConnection MyConnection;
                OleDbDataAdapter myDataAdapter;
                File = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb";
                sql = "SELECT * from PRICE_INTER WHERE 1=0";
                // OleDb binds parameters by position, not name, so the Parameters.Add calls below
                // must follow this VALUES order exactly.
                Insert = "INSERT INTO PRICE_INTER(COD_SPDS, COND_CLI1,BANDERA, NOMBRE, DIRECCION, ZONA, DEPARTAMENTO,FECHA,HORA,SUPER, REGULAR, S_DIESEL, DIESEL, LPG, SUPER1, REGULAR1, S_DIESEL1, DIESEL1, LPG1, OBS)" + " VALUES (@COD_SPDS, @COND_CLI1 , @BANDERA, @NOMBRE,@DIRECCION, @ZONA, @DEPARTAMENTO,@FECHA, @HORA,@SUPER, @REGULAR, @S_DIESEL, @DIESEL, @LPG, @SUPER1, @REGULAR1, @S_DIESEL1, @DIESEL1, @LPG1, @OBS)";
                MyConnection = new OleDbConnection(File);

                myDataAdapter = new OleDbDataAdapter(sql, MyConnection);
                myDataAdapter.InsertCommand = new OleDbCommand(Insert);
                // Each parameter's source column is the sheet's header text, which may contain
                // spaces (e.g. "COD SPDS" feeds COD_SPDS).
                myDataAdapter.InsertCommand.Parameters.Add("@COD_SPDS", OleDbType.VarChar, 50, "COD SPDS");
                myDataAdapter.InsertCommand.Parameters.Add("@COND_CLI1", OleDbType.VarChar, 50, "COND CLI1");
                myDataAdapter.InsertCommand.Parameters.Add("@BANDERA", OleDbType.VarChar, 255, "BANDERA");
                myDataAdapter.InsertCommand.Parameters.Add("@NOMBRE", OleDbType.VarChar, 255, "NOMBRE");
                myDataAdapter.InsertCommand.Parameters.Add("@DIRECCION", OleDbType.VarChar, 255, "DIRECCION");
                myDataAdapter.InsertCommand.Parameters.Add("@ZONA", OleDbType.VarChar, 255, "ZONA");
                myDataAdapter.InsertCommand.Parameters.Add("@DEPARTAMENTO", OleDbType.VarChar, 255, "DEPARTAMENTO");
                myDataAdapter.InsertCommand.Parameters.Add("@FECHA", OleDbType.Date, 24, "FECHA");
                myDataAdapter.InsertCommand.Parameters.Add("@HORA", OleDbType.Date, 24, "HORA");
                myDataAdapter.InsertCommand.Parameters.Add("@SUPER", OleDbType.Double, 32, "SUPER");
                myDataAdapter.InsertCommand.Parameters.Add("@REGULAR", OleDbType.Double, 32, "REGULAR");
                myDataAdapter.InsertCommand.Parameters.Add("@S_DIESEL", OleDbType.Double, 24, "S DIESEL");
                myDataAdapter.InsertCommand.Parameters.Add("@DIESEL", OleDbType.Double, 32, "DIESEL");
                myDataAdapter.InsertCommand.Parameters.Add("@LPG", OleDbType.Double, 32, "LPG");
                myDataAdapter.InsertCommand.Parameters.Add("@SUPER1", OleDbType.Double, 32, "SUPER1");
                myDataAdapter.InsertCommand.Parameters.Add("@REGULAR1", OleDbType.Double, 32, "REGULAR1");
                myDataAdapter.InsertCommand.Parameters.Add("@S_DIESEL1", OleDbType.Double, 24, "S DIESEL1");
                myDataAdapter.InsertCommand.Parameters.Add("@DIESEL1", OleDbType.Double, 32, "DIESEL1");
                myDataAdapter.InsertCommand.Parameters.Add("@LPG1", OleDbType.Double, 32, "LPG1");
                // "F20" is the name the provider gives an untitled 20th column, so OBS takes
                // whatever sits in that column.
                myDataAdapter.InsertCommand.Parameters.Add("@OBS", OleDbType.VarChar, 255, "F20");
                myDataAdapter.InsertCommand.Connection = MyConnection;
                myDataAdapter.InsertCommand.Connection.Open();
                // Fill leaves rows Unchanged, and Update ignores those; marking each row Added
                // makes Update run InsertCommand once per sheet row.
                foreach (DataRow myrow in ds.Tables[0].Rows)
                    myrow.SetAdded();

                int inserted;
                inserted = myDataAdapter.Update(ds, "PRICE_INTER");
                myDataAdapter.InsertCommand.Connection.Close();

                // Sets outl_id on staging rows whose COD_SPDS equals an OUTL.PRICE_ID; unmatched
                // rows keep a null or zero outl_id.
                BD2.ConsultUpdate("update PRICE_INTER inner join OUTL on (OUTL.PRICE_ID=PRICE_INTER.COD_SPDS) set  PRICE_INTER.outl_id= OUTL.outl_id");
                // Codes that carry a REGULAR price but found no outlet are collected for a
                // warning; their rows are dropped by the OUTL_ID>0 filters below.
                var Conteo = BD2.ConsultView(" select distinct COD_SPDS from PRICE_INTER where REGULAR>0 AND (OUTL_ID=0 or OUTL_ID is null)");
                if (Conteo.Rows.Count > 0)
                {
                    string STORES;
                    STORES = "";
                    var loopTo2 = Conteo.Rows.Count - 1;
                    for (int i = 0; i <= loopTo2; i++)
                        STORES = Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(STORES, Conteo.Rows[i][0]), ", "));

                    Interaction.MsgBox("WARNING: this codes are not associated with an EDS\r" + STORES, MsgBoxStyle.OkOnly);
                }

                // PRICE is wiped and rebuilt entirely from staging, so earlier prices in it are
                // not kept.
                BD2.ConsultDelete("PRICE where 1=1");

                // Each product column becomes one PRICE row per outlet and date, scaled by 1000
                // (2.345 becomes 2345). REGULAR, SUPER and DIESEL map to products 1 to 3, and the
                // columns suffixed 1 map to 4 to 6.
                BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 1, outl_id, fecha,REGULAR *1000 from  PRICE_INTER where REGULAR>0 AND OUTL_ID>0");
                BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 2, outl_id, fecha,SUPER*1000 from  PRICE_INTER where SUPER>0 AND OUTL_ID>0");
                BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,DIESEL*1000 from  PRICE_INTER where DIESEL>0 AND OUTL_ID>0");
                // S_DIESEL shares product 3 with DIESEL, so a sheet row with both above zero
                // yields two product-3 rows for the same outlet and date.
                BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 3, outl_id, fecha,S_DIESEL*1000 from  PRICE_INTER where S_DIESEL>0 AND OUTL_ID>0");
                BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 4, outl_id, fecha,REGULAR1*1000 from  PRICE_INTER where REGULAR1>0 AND OUTL_ID>0");
                BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 5, outl_id, fecha,SUPER1*1000 from  PRICE_INTER where SUPER1>0 AND OUTL_ID>0");
                BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,DIESEL1*1000 from  PRICE_INTER where DIESEL1>0 AND OUTL_ID>0");
                BD2.ConsultInsert("insert into PRICE(PRODUCT_ID,KC_ID,[DATE],PRICE) select 6, outl_id, fecha,S_DIESEL1*1000 from  PRICE_INTER where S_DIESEL1>0 AND OUTL_ID>0");

                // Picks, for each KC_ID and PRODUCT_ID, the row at its latest date. These rows set
                // the starting date and price for the gap filling below.
                var PResult = BD.ConsultView("SELECT  KC_ID,PRODUCT_ID,date,PRICE " + " FROM ( select KC_ID, PRODUCT_ID, max( Date) as Date   from PRICE group by KC_ID,PRODUCT_ID  ) A " + " INNER JOIN PRICE B Using (KC_ID, PRODUCT_ID, Date);");
                DataTable CONTADOR, PInsert;
                int X, w;
                DateTime WDate = default(DateTime);
                double VALIDA;

                // For the listed KC_IDs, prices from the cutoff date in each query onward move
                // from products 4–6 to 1–3; KC_ID 12008 is moved the other way, from 1–3 to 4–6.
                BD2.ConsultUpdate("update PRICE Set PRODUCT_ID= 1  where KC_ID=10219 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=10219 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=10219 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20711 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20711 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20711 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20612 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20612 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20612 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20540 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20540 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20540 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20757 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20757 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20757 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=105 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=105 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=105 And PRODUCT_ID=6 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20680 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20680 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20680 And PRODUCT_ID=6 And Date>= #2017-01-01#;  	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=4  where KC_ID=12008 And PRODUCT_ID=1 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=5  where KC_ID=12008 And PRODUCT_ID=2 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=6  where KC_ID=12008 And PRODUCT_ID=3 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=1  where KC_ID=20699 And PRODUCT_ID=4 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=2  where KC_ID=20699 And PRODUCT_ID=5 And Date>= #2017-01-01#; 	 ");
                BD2.ConsultUpdate("	update PRICE Set PRODUCT_ID=3  where KC_ID=20699 And PRODUCT_ID=6 And Date>= #2017-01-01#;  	 ");
                // Ordered by outlet, product and date, so Rows[0] of a filter below is taken as
                // the earliest rebuilt date for that pair.
                var PDataPres = BD2.ConsultView("Select * FROM PRICE  order by KC_ID, PRODUCT_ID, Date ");
                // The 1=0 condition returns no rows, only PRICE's columns, giving an empty table
                // to collect the filler rows.
                PInsert = BD2.ConsultView("Select * FROM PRICE where 1= 0 ");
                // Only outlets that already have at least one PRICE row are visited.
                CONTADOR = BD2.ConsultView("Select distinct outl_id from OUTL inner join PRICE On (PRICE.KC_ID= OUTL.OUTL_ID)");
                int I;
                var loopTo3 = CONTADOR.Rows.Count - 1;
                for (I = 0; I <= loopTo3; I++)
                {
                    X = Conversions.ToInteger(CONTADOR.Rows[I][0]);
                    {
                        // Product IDs 1 through 6 are checked for every outlet.
                        int K = 1;
                        do
                        {
                            {
                                // A zero price means no PResult row was found for the pair, and
                                // the fill below is then skipped.
                                VALIDA = 0d;
                                DataRow[] rows = PResult.Select("KC_ID = " + Conversions.ToString(X) + " And Product_id=" + Conversions.ToString(K));
                                if (rows.Length > 0)
                                {
                                    VALIDA = Conversions.ToDouble(rows[0]["price"]);
                                    string XX;
                                    XX = rows[0]["Date"].ToString();
                                    // WDate keeps its old value when no row matches, but VALIDA
                                    // stays zero in that case so it is not used.
                                    WDate = Convert.ToDateTime(XX);
                                }

                                DataRow[] Rows = PDataPres.Select("KC_ID = " + Conversions.ToString(X) + " And Product_id=" + Conversions.ToString(K));
                                if (Rows.Length > 0)

                                    if (VALIDA > 0d)
                                    {
                                        string PDate;
                                        DateTime pPDate;
                                        PDate = Rows[0]["Date"].ToString();
                                        pPDate = Convert.ToDateTime(PDate);
                                        // Whole days from the PResult date to the earliest rebuilt
                                        // date; with Day intervals the week arguments do not
                                        // change the result.
                                        var loopTo4 = (int)DateAndTime.DateDiff(DateInterval.Day, WDate, pPDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1);
                                        DateTime adddate = WDate;
                                        w = 0;
                                        // Adds one row per missing day strictly between the two
                                        // dates. For example, with WDate on the 10th and the
                                        // earliest rebuilt date on the 14th the count is 4, and
                                        // the loop runs for 4, 3 and 2, adding the 11th, 12th and
                                        // 13th at the PResult price. A difference of 1 or less, or
                                        // a negative one, adds nothing.
                                        for (; loopTo4 > 1; loopTo4--)
                                        {
                                            w = w + 1;
                                            DataRow PNewrow;
                                            PNewrow = PInsert.NewRow();
                                            PNewrow["PRODUCT_ID"] = K;
                                            PNewrow["KC_ID"] = X;
                                            PNewrow["PRICE"] = VALIDA;
                                            PNewrow["Date"] = adddate.AddDays(w);
                                            PInsert.Rows.Add(PNewrow);
                                        }
                                    }

                                K = K + 1;
                            }
                        }
                        while (K <= 6);
                    }
                }

                File = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Pricing.mdb";
                sql = "Select * from PRICE WHERE 1=0";
                // Rows made with NewRow and Rows.Add are already Added, so Update inserts every
                // filler row; parameter order again follows VALUES.
                Insert = "INSERT INTO PRICE(PRODUCT_ID, KC_ID, PRICE, [DATE])" + " VALUES (@PRODUCT_ID, @KC_ID, @PRICE, @Date)";
                MyConnection = new OleDbConnection(File);

                myDataAdapter = new OleDbDataAdapter(sql, MyConnection);
                myDataAdapter.InsertCommand = new OleDbCommand(Insert);
                myDataAdapter.InsertCommand.Parameters.Add("@PRODUCT_ID", OleDbType.Integer, 24, "PRODUCT_ID");
                myDataAdapter.InsertCommand.Parameters.Add("@KC_ID", OleDbType.Integer, 32, "KC_ID");
                myDataAdapter.InsertCommand.Parameters.Add("@PRICE", OleDbType.Double, 32, "PRICE");
                myDataAdapter.InsertCommand.Parameters.Add("@Date", OleDbType.Date, 24, "Date");
                myDataAdapter.InsertCommand.Connection = MyConnection;
                myDataAdapter.InsertCommand.Connection.Open();
                myDataAdapter.Update(PInsert);
                myDataAdapter.InsertCommand.Connection.Close();
                var connExportar = new OleDbConnection(File);
                connExportar.Open();
                // File.Delete does nothing if PRICE.csv is absent. Removing an old copy lets the
                // SELECT INTO below create the file anew in the working directory.
                System.IO.File.Delete(Directory.GetCurrentDirectory() + @"\PRICE.csv");
                // The text driver writes a header row (HDR=YES) and all PRICE rows, with dates
                // formatted as yyyy-mm-dd for the load below.
                var cmdExportar2Csv = new OleDbCommand("Select PRODUCT_ID,KC_ID,Format(Date, \"yyyy-mm-dd\")  As `Date`,PRICE,Approved_Price,Recommended_Price INTO [Text;HDR=YES;DATABASE=" + Directory.GetCurrentDirectory() + @"\].PRICE.csv FROM PRICE", connExportar);
                cmdExportar2Csv.ExecuteNonQuery();
                connExportar.Close();
                string sql1;
                // Backslashes in the working directory are doubled for the SQL string literal, so
                // C:\app\ becomes C:\\app\\. IGNORE 1 LINES skips the header row written by the
                // export. The IGNORE keyword skips rows that would duplicate an existing key
                // instead of failing, and lines are split on CRLF.
                sql1 = "LOAD DATA LOW_PRIORITY LOCAL INFILE '" + (Directory.GetCurrentDirectory() + @"\").Replace(@"\", @"\\") + "PRICE.csv' IGNORE INTO TABLE PRICE CHARACTER SET latin1 FIELDS TERMINATED BY ','" + " OPTIONALLY ENCLOSED BY '\"' ESCAPED BY '\"' LINES TERMINATED BY '\\r\\n' IGNORE 1 LINES (`PRODUCT_ID`, `KC_ID`, `DATE`, `PRICE`, `Approved_Price`, `Recommended_Price`)";
                BD.ConsultUpdate(sql1);

                // Reached only when every step above has completed without an exception.
                MessageBox.Show("The import is complete!");
            }

            catch (Exception ex)
            {
                // Any failure after the date checks ends here with the exception's message. Steps
                // that already ran before the failure are not undone in this method.
                ProjectData.SetProjectError(ex);
                var exc = ex;
                MessageBox.Show("Import Failed, " + exc.Message);
                ProjectData.ClearProjectError();
            }
        }
    }
}
