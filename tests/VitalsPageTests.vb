Imports System.Globalization
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The page's jobs and the rules they rest on, through HTTP against the page as served.</summary>
Public Class VitalsPageTests

    ''' <summary>
    ''' Inpatient IP0001 viewed by doctor D001; other tests vary the patient or the doctor against
    ''' this baseline.
    ''' </summary>
    Private Const Adult As String = "IpNo=IP0001&DoCode=D001"
    ''' <summary>
    ''' The listed dates use the AM/PM designators, so they are parsed with en-US whatever the test
    ''' machine's culture is.
    ''' </summary>
    Private Shared ReadOnly EnUs As CultureInfo = CultureInfo.GetCultureInfo("en-US")

    <Fact>
    Public Sub OpenListsEntriesNewestFirstWithRanges()
        Dim page As PageClient = New PageClient().Open(Adult)
        ' Reads each row's hidden date in display order, so the next check proves the page keeps
        ' the query's newest-first order.
        Dim dates As List(Of Date) = page.RowDates("rptVitals1").Select(Function(d) Date.ParseExact(d, "dd/MM/yyyy hh:mm tt", EnUs)).ToList()
        Assert.True(dates.Count >= 3)
        Assert.Equal(dates.OrderByDescending(Function(d) d), dates)
        Assert.Contains("By Anita Joseph", page.Html)
        ' data-min carries the lower normal bound of the patient's age band into the markup for
        ' the client-side range check.
        Assert.Equal("36.1", page.Attribute("txtTemp", "data-min"))
        Assert.Equal("60", page.Attribute("txtPulse", "data-min"))
        ' Entries older than HospitalTime (24 hours) have no edit icon.
        Assert.Equal(dates.Where(Function(d) d >= Date.Now.AddHours(-24)).Count(), Regex.Matches(page.Html, "rptVitals1\$ctl\d+\$imgEdit").Count)
        ' Ranges follow the inpatient's age band: IP0002 is a newborn.
        Assert.Equal("120", New PageClient().Open("IpNo=IP0002&DoCode=D001").Attribute("txtPulse", "data-min"))
    End Sub

    ''' <summary>
    ''' Adds ten entries dated 3 to 12 days back, so together with the seeded ones there are more
    ''' than ten to list.
    ''' </summary>
    <Fact>
    Public Sub ListsOnlyTheTenNewestEntries()
        ' Entered by a user that usermaster does not name: the rows are listed without a name.
        PageClient.Sql("INSERT INTO ip_vitals (ip_no, vtd_date, us_code, pulse, pco2, data_from) SELECT 'IP0002', localtimestamp - n * interval '1 day', 'D009', 130, 40, 'TEST' FROM generate_series(3, 12) n")
        ' Try/Finally deletes the rows tagged data_from 'TEST' even when an assertion fails, so
        ' later tests see the seeded data only.
        Try
            Dim page As PageClient = New PageClient().Open("IpNo=IP0002&DoCode=D001")
            Dim dates As List(Of String) = page.RowDates("rptVitals1")
            ' Ten rows are listed, the row limit that the page passes as count.
            Assert.Equal(10, dates.Count)
            ' Both tables are built from the same rows, so they end on the same entry.
            Assert.Equal(dates.Last(), page.RowDates("rptVitals2").Last())
            ' The newest row is still a recent seeded entry, which shows that the ten kept are the
            ' newest and not the inserted older ones.
            Assert.True(Date.ParseExact(dates(0), "dd/MM/yyyy hh:mm tt", EnUs) > Date.Now.AddDays(-2))
        Finally
            PageClient.Sql("DELETE FROM ip_vitals WHERE data_from = 'TEST'")
        End Try
    End Sub

    <Fact>
    Public Sub SaveAddsEntry()
        Dim page As PageClient = New PageClient().Open(Adult)
        ' Posts the form as the browser would, with __EVENTTARGET btSave and the named fields
        ' filled in.
        page.Post("btSave", "txtTemp", "37.4", "txtPulse", "77", "txtSbp", "118", "txtDbp", "76", "txtComp9", "41")
        Assert.Contains("ShowSuccess();", page.Html)
        Dim newest As String = NewestRow(page.Html, "rptVitals1")
        ' The temperature is shown with its unit entity appended in the first table.
        Assert.Contains("37.4&#8451;", newest)
        ' Systolic and diastolic pressures are shown together as "SBP-DBP".
        Assert.Contains("118-76", newest)
        ' Matches the markup's exact line breaks and indentation, so it breaks if the template's
        ' whitespace changes.
        Assert.Contains(">" & vbCrLf & "                                        41" & vbCrLf, NewestRow(page.Html, "rptVitals2"))
    End Sub

    <Fact>
    Public Sub EditRowThenSaveChangesThatEntry()
        Dim page As PageClient = New PageClient().Open(Adult)
        ' Saves a known entry first, so the newest row's values are known before it is edited.
        page.Post("btSave", "txtPulse", "95", "chkBowelWash", "on")
        Dim dates As List(Of String) = page.RowDates("rptVitals1")
        ' Clicking an image button posts its name with .x and .y coordinates; ctl01 is the newest
        ' row.
        page.Post("", "rptVitals1$ctl01$imgEdit.x", "4", "rptVitals1$ctl01$imgEdit.y", "4")
        ' The edit loads the entry's values back into the form.
        Assert.Equal("95", page.Attribute("txtPulse", "value"))
        page.Post("btSave", "txtPulse", "66")
        Assert.Contains("ShowSuccess();", page.Html)
        ' The same dates in the same order show that the entry was updated in place with its date
        ' kept, not added as a new one.
        Assert.Equal(dates, page.RowDates("rptVitals1"))
        Assert.Contains(">" & vbCrLf & "                                        66" & vbCrLf, NewestRow(page.Html, "rptVitals1"))
        ' The entry's other measures stay as they were: it is still listed with its bowel wash.
        Assert.Equal(dates(0), page.RowDates("rptVitals2")(0))
        Assert.Contains("checked=""checked""", NewestRow(page.Html, "rptVitals2"))
    End Sub

    <Fact>
    Public Sub ChartReturnsChosenSeriesForEntriesInRange()
        Dim today As String = Date.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        ' Asks for the last 30 days, which covers a seeded entry with temperature 38.4.
        Dim xml As String = Chart(Date.Now.AddDays(-30).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), today)
        Assert.StartsWith("<chart ", xml)
        Assert.Contains("seriesName='Temperature(C)'", xml)
        Assert.Contains("<set value='38.4' />", xml)
        Assert.Contains("seriesName='Pulse(/min)'", xml)
        ' Series whose flag is "False" are left out of the chart.
        Assert.DoesNotContain("Respiration", xml)
        ' A range with no entries gives an empty string, not an empty chart element.
        Assert.Equal("", Chart("01/01/2000", "01/01/2000"))
        ' A call from a session that is not signed in gets nothing.
        Assert.Null(Chart("01/01/2000", today, False))
    End Sub

    ''' <summary>
    ''' Each case pairs the message expected with "name=value" fields joined by commas; the empty
    ''' case posts no fields at all.
    ''' </summary>
    <Theory>
    <InlineData("Please enter any vital", "")>
    <InlineData("SBP Value cannot be blank", "txtDbp=80")>
    <InlineData("DBP Value cannot be blank", "txtSbp=120")>
    <InlineData("Enter valid data", "txtPulse=900,hidAlert=Y")>
    <InlineData("Vital entry is blocked for selected date", "txtPulse=80,chkDateChange1=on,txtDate1=-72")>
    <InlineData("Please check the date format", "txtPulse=80,chkDateChange1=on,txtDate1=2026-01-01")>
    Public Sub SaveRefusesWithItsMessage(ByVal message As String, ByVal fields As String)
        Dim page As PageClient = New PageClient().Open(Adult)
        Dim dates As List(Of String) = page.RowDates("rptVitals1")
        Dim values As New List(Of String)
        ' RemoveEmptyEntries makes an empty fields string yield no pairs.
        For Each field As String In fields.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim pair() As String = field.Split("="c)
            values.Add(pair(0))
            ' A number of hours stands for the date that many hours from now.
            values.Add(If(pair(1).StartsWith("-"), Date.Now.AddHours(Val(pair(1))).ToString("dd/MM/yyyy hh:mm tt", EnUs), pair(1)))
        Next
        ' Posts the names and values alternately, as Post expects them.
        page.Post("btSave", values.ToArray())
        Assert.Contains(message, page.Html)
        Assert.DoesNotContain("ShowSuccess();", page.Html)
        ' An unchanged row list proves that nothing was saved after the refusal.
        Assert.Equal(dates, page.RowDates("rptVitals1"))
    End Sub

    <Fact>
    Public Sub SaveFromDtShowsOnlyTheNewestEntryAndNoChartButtons()
        ' With SaveFrom=DT, each table lists one entry.
        Dim page As PageClient = New PageClient().Open(Adult & "&SaveFrom=DT")
        Assert.Single(page.RowDates("rptVitals1"))
        Assert.Single(page.RowDates("rptVitals2"))
        Assert.DoesNotContain("id=""btnChart""", page.Html)
        ' An inpatient whose entries have none of the measures that the screen lists still gets the entry rows.
        PageClient.Sql("INSERT INTO inpatient VALUES ('IP0003', 'TEST', DATE '1980-01-01', localtimestamp); INSERT INTO ip_vitals (ip_no, vtd_date, us_code, fio2, data_from) VALUES ('IP0003', localtimestamp, 'N001', 30, 'TEST')")
        Try
            ' IP0003, born in 1980, gets the adult range 36.1 even though its only entry records
            ' none of the listed measures.
            Assert.Equal("36.1", New PageClient().Open("IpNo=IP0003&DoCode=D001&SaveFrom=DT").Attribute("txtTemp", "data-min"))
        Finally
            PageClient.Sql("DELETE FROM ip_vitals WHERE ip_no = 'IP0003'; DELETE FROM inpatient WHERE ip_no = 'IP0003'")
        End Try
    End Sub

    <Fact>
    Public Sub SettingsHideTheSecondTable()
        ' txtComp8 appears only in the second table, so its presence shows whether that table is
        ' rendered. Doctor D002's setting hides it.
        Assert.Contains("txtComp8", New PageClient().Open(Adult).Html)
        Assert.DoesNotContain("txtComp8", New PageClient().Open("IpNo=IP0001&DoCode=D002").Html)
        ' The outlet setting hides the second table for D001 too, but CallFrom=N still shows it.
        PageClient.Sql("UPDATE outlet SET ns_hide_vitals2 = true")
        Try
            Assert.DoesNotContain("txtComp8", New PageClient().Open(Adult).Html)
            Assert.Contains("txtComp8", New PageClient().Open(Adult & "&CallFrom=N").Html)
        Finally
            PageClient.Sql("UPDATE outlet SET ns_hide_vitals2 = false")
        End Try
    End Sub

    <Fact>
    Public Sub TemperatureRangesInFahrenheitSetting()
        ' Stores the ranges in Fahrenheit, so 36.1 becomes 36.1 × 9 / 5 + 32 = 96.98.
        PageClient.Sql("UPDATE hospital_settings SET default_unit_of_temp = 'F'; UPDATE vital_range SET temp_norm_min = temp_norm_min * 9 / 5 + 32, temp_norm_max = temp_norm_max * 9 / 5 + 32")
        Try
            Dim page As PageClient = New PageClient().Open(Adult)
            Assert.Equal("96.98", page.Attribute("txtTempFaren", "data-min"))
            ' The page converts back for the Celsius box: (96.98 − 32) × 5 / 9 = 36.1.
            Assert.Equal("36.1", page.Attribute("txtTemp", "data-min"))
            Assert.Equal("37.2", page.Attribute("txtTemp", "data-max"))
        Finally
            ' Converts back and rounds to 1 place, which removes any floating error from the round
            ' trip and restores the seeded values.
            PageClient.Sql("UPDATE hospital_settings SET default_unit_of_temp = 'C'; UPDATE vital_range SET temp_norm_min = round(((temp_norm_min - 32) * 5 / 9)::numeric, 1), temp_norm_max = round(((temp_norm_max - 32) * 5 / 9)::numeric, 1)")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of the repeater, from its tr up to the next tr or the table's end; the
    ''' lazy match stops at the first of these.
    ''' </summary>
    Private Shared Function NewestRow(ByVal html As String, ByVal repeater As String) As String
        Return Regex.Match(html, "<tr id=""" & repeater & "_ctl01_trvital_0""[\s\S]*?(?=<tr id=|</tbody>)").Value
    End Function

    ''' <summary>
    ''' Calls the page method TprChart with a JSON body. Temp and Pulse are "True", and every other
    ''' series is "False".
    ''' </summary>
    Private Shared Function Chart(ByVal fromDate As String, ByVal toDate As String, Optional ByVal signedIn As Boolean = True) As String
        Dim json As String = "{""paramData"":{""IpNO"":""IP0001"",""Callfrom"":""N"",""FromDate"":""" & fromDate & """,""ToDate"":""" & toDate & """," &
            """Temp"":""True"",""Pulse"":""True"",""Resp"":""False"",""SBP"":""False"",""DBP"":""False"",""Spo2"":""False"",""PCO2"":""False""," &
            """ETCO2"":""False"",""HCO2"":""False"",""CVP"":""False"",""Ph"":""False"",""FHS"":""False"",""RBS"":""False""}}"
        ' Uses its own cookie container, so each call has a separate session.
        Using http As New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer})
            ' Opening the page signs its session in.
            If signedIn Then http.GetAsync(PageClient.BaseUrl & "NS/Vitals.aspx?" & Adult).Result.EnsureSuccessStatusCode()
            Dim response As String = http.PostAsync(PageClient.BaseUrl & "NS/Vitals.aspx/TprChart", New StringContent(json, Encoding.UTF8, "application/json")).Result.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
            ' An empty body gives Nothing, which keeps it distinct from an empty chart string.
            If response = "" Then Return Nothing
            ' The page method's result comes wrapped in a "d" member of the JSON reply.
            Return CStr(New System.Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(response)("d"))
        End Using
    End Function
End Class
