' Geocodes address text from database rows into latitude and longitude, then writes the
' coordinates back or shows them as map markers. Three batch routines run the same way: they read
' rows that have no coordinates through BD.QueryView and build an address string for each row.
' They resolve that string with GMap.NET providers or with GetLatLon, which calls the Google
' Geocoding XML service, and they issue one BD.QueryUpdate for each row that resolves.
' Sicom_GetLatLon_From_Address instead replaces the markers in the shared Utilities.objectsMark
' overlay and stores the first point found for each station.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Xml.Linq
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Namespace GalneNia
Module Geocode
    Public Sub Geo_It()


        ' Only rows whose latitude is still null are selected, so a rerun skips outlets already
        ' written and retries the ones that failed.
        Dim Query = "select OUTL_ID,OUTL_NAME,DEPARTAMENTO,MUNICIPIO,address,comments from OUTL where outl_id< 100000 and laty_num is null and departamento like 'AGUASCALIENTES' order by outl_id"

        Dim rs = BD.QueryView(Query)
        Dim status As GeoCoderStatusCode
        For i As Integer = 0 To rs.Rows.Count - 1
            ' Reset before every lookup so the success test below depends only on this row's call.
            status = GeoCoderStatusCode.Unknow
            Dim sad = rs.Rows(i)("address") & " , " & rs.Rows(i)("MUNICIPIO") & "," & rs.Rows(i)("departamento") & ", MEXICO"

            ' This reassignment replaces the previous string, so the geocoder receives only the
            ' address, the department and the country.
            sad = rs.Rows(i)("address") & " , " & rs.Rows(i)("departamento") & ", MEXICO"

            Dim pt As Nullable(Of PointLatLng) = GMapProviders.GoogleMap.GetPoint(sad, status)

            ' A point without a success status is ignored, which leaves the row null for a later
            ' run.
            If pt.HasValue AndAlso status = GeoCoderStatusCode.G_GEO_SUCCESS Then

                BD.QueryUpdate("update OUTL set  laty_num =" & Double.Parse(pt.Value.Lat, Globalization.CultureInfo.InvariantCulture) & ", lonx_num=" & Double.Parse(pt.Value.Lng, Globalization.CultureInfo.InvariantCulture) & " where outl_id=" & rs.Rows(i)("outl_id"))
            End If
        Next

        MsgBox("Finished ...")
    End Sub

    ''' <summary>
    ''' Tries Google, then Bing, then OpenStreetMap, moving to the next provider only when the
    ''' previous one returned no point.
    ''' </summary>
    Public Sub Geo_It_Honduras(pb As ToolStripProgressBar)

        Dim Query = "Select D_CENSO_2013.Municipio As Municipio, D_CENSO_2013.BARRIO_COLONIA as Barrio, DEPARTAMENTO as Departamento, D_ID  From D_CENSO_2013  Where BARRIO_COLONIA <>'' And  LAT is null And Municipio='EL PROGRESO'"

        Dim rs = BD.QueryView(Query)
        pb.Visible = True
        ' The bar's range is the row count, but the loop sets Value to i, so the last value
        ' reached is Count - 1.
        pb.Maximum = rs.Rows.Count
        pb.Minimum = 0
        Dim status As GeoCoderStatusCode
        For i As Integer = 0 To rs.Rows.Count - 1
            status = GeoCoderStatusCode.Unknow
            Dim sad = rs.Rows(i)("Barrio") & " , " & rs.Rows(i)("MUNICIPIO") & "," & rs.Rows(i)("departamento") & ", Honduras"

            Dim pt As Nullable(Of PointLatLng) = GMapProviders.GoogleMap.GetPoint(sad, status)
            ' Each fallback call overwrites status, so the success test checks the provider that
            ' produced the final result.
            If Not pt.HasValue Then
                pt = GMapProviders.BingMap.GetPoint(sad, status)
            End If
            If Not pt.HasValue Then
                pt = GMapProviders.OpenStreetMap.GetPoint(sad, status)
            End If
            If pt.HasValue AndAlso status = GeoCoderStatusCode.G_GEO_SUCCESS Then

                BD.QueryUpdate("update D_CENSO_2013 set  lat =" & Double.Parse(pt.Value.Lat, Globalization.CultureInfo.InvariantCulture) & ", lon=" & Double.Parse(pt.Value.Lng, Globalization.CultureInfo.InvariantCulture) & " where D_id=" & rs.Rows(i)("D_ID"))
            End If
            pb.Value = i
            ' Lets the form repaint and the bar advance during this long loop on the UI thread.
            Application.DoEvents()
        Next

        MsgBox("finished geocoding honduras census")
        pb.Visible = False
    End Sub

    Public Sub Geo_Google_Honduras(pb As ToolStripProgressBar)

        ' Has no municipality filter, so it covers every census row that has a neighbourhood and
        ' no latitude.
        Dim Query = "Select D_CENSO_2013.Municipio As Municipio, D_CENSO_2013.BARRIO_COLONIA as Barrio, DEPARTAMENTO as Departamento, D_ID  From D_CENSO_2013  Where BARRIO_COLONIA <>'' And  LAT is null"

        Dim rs = BD.QueryView(Query)
        pb.Visible = True
        pb.Maximum = rs.Rows.Count
        pb.Minimum = 0
        For i As Integer = 0 To rs.Rows.Count - 1

            Dim sad = rs.Rows(i)("Barrio") & " , " & rs.Rows(i)("MUNICIPIO") & "," & rs.Rows(i)("departamento") & ", Honduras"

            Dim coords = GetLatLon(sad)

            ' A Nothing result becomes an empty string, and splitting it gives one element, so the
            ' row is skipped. A result of "15.4,-87.8" splits into two parts and gets written.
            Dim Latlng = If(coords, "").Split(",")

            If Latlng.Length > 1 AndAlso Latlng IsNot Nothing Then

                BD.QueryUpdate("update D_CENSO_2013 set  lat =" & Double.Parse(Latlng(0), Globalization.CultureInfo.InvariantCulture) & ", lon=" & Double.Parse(Latlng(1), Globalization.CultureInfo.InvariantCulture) & " where D_id=" & rs.Rows(i)("D_ID"))
            End If
            pb.Value = i
            Application.DoEvents()
        Next

        MsgBox("finished geocoding honduras census")
        pb.Visible = False
    End Sub

    ''' <summary>
    ''' Returns "lat,lng" text taken from the first result of a Google Geocoding XML response. It
    ''' returns Nothing when the HTTP status is not OK or when the response has no result element.
    ''' </summary>
    Public Function GetLatLon(addr As String) As String


        Dim request As System.Net.WebRequest

        ' Prepare the web page we will be asking for
        Dim url As String = "https://maps.googleapis.com/maps/api/geocode/xml?address=" & Uri.EscapeDataString(addr) & "&key=YOUR_GOOGLE_API_KEY"


        request = System.Net.WebRequest.Create(url)
        ' Send the request to the server and get the response back
        Using response As HttpWebResponse = request.GetResponse()
            If response.StatusCode = HttpStatusCode.OK Then
                ' Read contents of response into an XDocument
                Dim dt As XDocument = XDocument.Load(response.GetResponseStream)
                ' Element returns only the first result element, so any other candidates are
                ' discarded.
                Dim locationE As XElement = dt.Element("GeocodeResponse").Element("result")
                If locationE Is Nothing Then
                    Return Nothing
                End If
                Dim geometryE As Object = Utilities.NZ(locationE.Element("geometry").Element("location"), "")

                ' The lat and lng texts are joined with a comma, which is the format the callers
                ' split on and parse with InvariantCulture.
                Return geometryE.Element("lat").Value.ToString & "," & geometryE.Element("lng").Value.ToString()
            End If

        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Places markers for stations supplied by EXXON and stores each station's first point in
    ''' sicom_dorvanex.
    ''' </summary>
    Public Sub Sicom_GetLatLon_From_Address(myMap As GMapControl)
        ' Selects every EXXON-supplied station, but the loop below handles at most rows 0 to 20.
        Dim Query = "select * From sicom_2018 Where sicom_2018.MAYORISTA_QUE_LE_ABASTECE Like '%EXXON%'"

        Dim rs = BD.QueryView(Query)
        ' Clears the markers left in the shared overlay by any earlier call before new ones are
        ' added.
        Utilities.objectsMark.Markers.Clear()

        Dim status As GeoCoderStatusCode
        ' Each array has indices 0 to 14, which matches the ii < 15 guard below.
        Dim latt(14), lngg(14) As Double
        Dim adds As String

        ' At most the first 21 rows are processed.
        For i As Integer = 0 To Math.Min(20, rs.Rows.Count - 1)

            Dim found As Boolean = False
            Dim sad = rs.Rows(i)("Address").ToString()
            Try
                If sad.ToString().Length <> 0 Then
                    status = GeoCoderStatusCode.Unknow
                    Dim ptl As List(Of PointLatLng) = Nothing

                    ' OpenStreetMap is tried first, and Google is asked only when OpenStreetMap
                    ' leaves the list Nothing.
                    status = GMapProviders.OpenStreetMap.GetPoints(sad, ptl)

                    If ptl Is Nothing Then
                        status = GMapProviders.GoogleMap.GetPoints(sad, ptl)
                    End If

                    If ptl IsNot Nothing AndAlso status = GeoCoderStatusCode.G_GEO_SUCCESS Then
                        Dim ii As Integer = 0
                        For Each pt As Object In ptl

                            ' The tooltip defaults to the point's index and is replaced only if
                            ' reverse geocoding returns a placemark.
                            adds = ii
                            Dim pls As List(Of Placemark) = Nothing
                            ' Reverse geocodes each candidate point and keeps only the first
                            ' placemark's address.
                            Dim statuss As GeoCoderStatusCode = GMapProviders.GoogleMap.GetPlacemarks(New PointLatLng(pt.Lat, pt.Lng), pls)
                            If (statuss = GeoCoderStatusCode.G_GEO_SUCCESS AndAlso pls IsNot Nothing) Then
                                For Each p As Object In pls

                                    adds = p.Address
                                    Exit For
                                Next
                            End If
                            ' Only the first 15 points are recorded, but every point still gets a
                            ' marker.
                            If ii < 15 Then
                                latt(ii) = pt.lat
                                lngg(ii) = pt.lng
                                found = True
                            End If
                            Dim marker As New GMarkerGoogle(New PointLatLng(pt.Lat, pt.Lng), GMarkerGoogleType.green)
                            marker.ToolTipText = adds
                            Utilities.objectsMark.Markers.Add(marker)
                            ii += 1
                        Next
                    Else

                        ' In the fallback path the map is centred on the point and the tooltip is
                        ' the raw address. found stays False here, so nothing is written to the
                        ' database.
                        Dim coords = GetLatLon(sad)
                        Dim Latlng = coords.Split(",")
                        Dim point As New PointLatLng(Double.Parse(Latlng(0), Globalization.CultureInfo.InvariantCulture), Double.Parse(Latlng(1), Globalization.CultureInfo.InvariantCulture))
                        myMap.Position = point
                        Dim marker As New GMarkerGoogle(point, GMarkerGoogleType.green)
                        marker.ToolTipText = sad
                        Utilities.objectsMark.Markers.Add(marker)

                    End If

                End If
                ' Only the first candidate point is stored, in the sicom_dorvanex row whose id
                ' matches this row's sicom_dorvanex_id.
                If found Then
                    BD.QueryUpdate("Update sicom_dorvanex set LATY_NUM=" & latt(0).ToString(Globalization.CultureInfo.InvariantCulture) & ", LONX_NUM=" & lngg(0).ToString(Globalization.CultureInfo.InvariantCulture) & " Where sicom_dorvanex.sicom_dorvanex_id=" & rs.Rows(i)("sicom_dorvanex_id").ToString())
                End If
            Catch ex As Exception
                ' A failure on one row shows its message, and the loop then moves on to the next
                ' row.
                MsgBox(ex.Message)
            End Try

        Next
        MsgBox("Finished...")

    End Sub

    Public Function Geocode_with_Here(search_Add As String) As PointLatLng
        Dim geores As PointLatLng

    End Function
End Module
End Namespace
