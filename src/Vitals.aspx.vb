Imports System.Data
Imports System.Web.Script.Services
Imports System.Web.Services
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

''' <summary>
''' Code-behind for a page where nurses enter a patient's vital signs. It binds two repeaters, one
''' for the basic vitals and one for the second-line measures, to recent readings. It writes
''' normal-range data attributes onto the entry boxes and saves new or edited readings through the
''' vitals business layer. A static web method builds chart XML for the readings in a date range.
''' </summary>
Public Class NS_Vitals
    Inherits System.Web.UI.Page

    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    ''' <summary>
    ''' Set to "1" on every postback by Page_Load and to 0 when an edit row is loaded, so the page
    ''' can tell fresh entry from an edit just loaded.
    ''' </summary>
    Protected WithEvents hdnChanged As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Holds "Edit" after an EditRow command finds its record; SaveVital then updates that record
    ''' instead of inserting, and clears this value after a successful update.
    ''' </summary>
    Protected WithEvents hidMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidNaCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Serial number (VT_SLNO) of the record being edited; passed to SaveVital's update call and
    ''' cleared with hidMode after a successful update.
    ''' </summary>
    Protected WithEvents hidsSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidCDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Rewritten on every load from the CallFrom query value, or "N" when it is absent; SaveVital
    ''' and both edit handlers pass it to the data layer.
    ''' </summary>
    Protected WithEvents hidCallFrom As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' A value of "Y" here makes SaveVital refuse the save with a warning before any field is read.
    ''' </summary>
    Protected WithEvents hidAlert As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidCurrentTime As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents rptVitals1 As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents rptVitals2 As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents btnChart As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnPrev As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnSkip As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btSaveNew As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    ''' <summary>
    ''' Seeded with the AdmitDate query value on the first load only; TxttoDate is seeded with
    ''' today.
    ''' </summary>
    Protected WithEvents TxtFromDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents TxttoDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents Vitals As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Filled field by field in SaveVital and handed to the save call; a new page instance is built
    ''' for each request, so it never carries values from an earlier request.
    ''' </summary>
    Private _vitalDto As New VitalsDto
    Private _vitalBLL As New VitalsBLL
    ''' <summary>
    ''' Starts empty; FillVitals loads the range table into it when it holds at most one row, and
    ''' RangeSetting receives either this table or the screen table.
    ''' </summary>
    Dim _dt As New DataTable


    ''' <summary>
    ''' Loads recent readings for the IpNo in the query string, binds both repeaters, applies range
    ''' attributes and hides the second repeater when settings say so. It returns True on success
    ''' and False after logging any exception; Page_Load and SaveVital ignore the result.
    ''' </summary>
    Private Function FillVitals() As Boolean
        Dim dtScreen As New DataTable
        Dim hoBLL As New SettingsBLL
        Dim hoDto As New DoctorSettingsDto
        Try
            ' Only HideSecLinevitals from these doctor settings is used, further down.
            hoDto = hoBLL.GetDoctorSettings(Request("DoCode"))


            Dim ipVitalBLL As New IPVitalSignsBLL

            Dim isparamval As Boolean
            ' A CallFrom of "D" asks for the "D" data set; any other value, or no CallFrom at all,
            ' asks for "N".
            If Request("CallFrom") <> "" AndAlso Request("CallFrom") = "D" Then
                dtScreen = ipVitalBLL.GetDataForNursingStationVitals(Request("IpNo"), 10, "D")

            Else
                dtScreen = ipVitalBLL.GetDataForNursingStationVitals(Request("IpNo"), 10, "N")

            End If
            Dim str As String = ""
            ' Default filter for the first repeater: a row is kept when at least one basic vital
            ' is nonzero, so rows holding only second-line measures drop out.
            str = "Temperature<>0 or Pulse<>0 or Respiration<>0 or SBP<>0 or DBP<>0 or SPO2<>0 or WEIGHT<>0 OR HEIGHT<>0 or BMI<>0"
            ' In "DT" mode a wider filter covers both groups of measures, and only the single
            ' newest matching row is shown, in both repeaters.
            If Request("SaveFrom") = "DT" Then
                str = "Temperature<>0 or Pulse<>0 or Respiration<>0 or SBP<>0 or DBP<>0 or SPO2<>0 or ETCO2<>0 or PCO2<>0 or HCO3<>0 or CVP<>0 or PH<>0 or FHS<>0 or RBS<>0 or WEIGHT<>0 OR HEIGHT<>0 or HC<>0 or Apgar_Score<>0 or AbdomGirth<>0"


                If dtScreen IsNot Nothing AndAlso dtScreen.Rows.Count > 0 Then
                    ' Sorting by VTD_DATE descending makes dv(0) the newest row that has any
                    ' nonzero measure.
                    Dim dv As DataRow() = dtScreen.Select(str, "VTD_DATE desc")
                    ' Clone copies the schema without rows, so dtScreen1 ends with exactly one
                    ' row, or none when nothing matched.
                    Dim dtScreen1 As DataTable = dtScreen.Clone
                    Dim dr As DataRow = dtScreen1.NewRow
                    ' With no match the empty clone is still bound, and both repeaters render no
                    ' data items.
                    If dv.Length > 0 Then
                        dr.ItemArray = dv(0).ItemArray
                        dtScreen1.Rows.Add(dr)
                    End If

                    rptVitals1.DataSource = dtScreen1
                    rptVitals1.DataBind()
                    rptVitals2.DataSource = dtScreen1
                    rptVitals2.DataBind()


                Else
                    ' An empty or missing screen table is bound as is to both repeaters.
                    rptVitals1.DataSource = dtScreen
                    rptVitals1.DataBind()

                    rptVitals2.DataSource = dtScreen
                    rptVitals2.DataBind()

                End If

            Else
                ' Outside "DT" mode the first repeater gets the filtered rows as a DataRow array,
                ' newest first.
                rptVitals1.DataSource = dtScreen.Select(str, "VTD_DATE desc")
                rptVitals1.DataBind()
            End If

            ' Second-line filter: any nonzero second-line measure, or a bowel-wash flag other than
            ' 'N', keeps the row.
            str = "ETCO2<>0 or PCO2<>0 or HCO3<>0 or CVP<>0 or PH<>0 or FHS<>0 or RBS<>0 or HC<>0 or Apgar_Score<>0 or AbdomGirth<>0 or BowelWash<>'N'"
            ' In "DT" mode the second repeater was already bound to the single newest row above,
            ' so it is not rebound here.
            If Request("SaveFrom") = "DT" Then

            Else
                rptVitals2.DataSource = dtScreen.Select(str, "VTD_DATE desc")
                rptVitals2.DataBind()
            End If

            'Code for Setting Alert
            If _dt.Rows.Count > 1 Then
                ' Reached only when _dt already holds more than one row; the range columns are
                ' then read from the first row of the screen table.
                RangeSetting(dtScreen)
            Else
                ' The range table for this IpNo is fetched and kept in _dt; a one-row range table
                ' fails the test above, so later calls in the same request fetch it again.
                _dt = _vitalBLL.GetVitalsRange(Request("IpNo"), "", "", "", "IP")
                RangeSetting(_dt)
            End If

            ' A doctor setting can hide the second-line repeater in every mode.
            If hoDto.HideSecLinevitals Then
                rptVitals2.Visible = False
            End If
            'Code for set Visibility of 2nd Control
            isparamval = _vitalBLL.GetNSParamValue(Session("OutletCode"))
            ' With no CallFrom parameter, the outlet's nursing-station parameter can also hide the
            ' second repeater.
            If Request("CallFrom") = Nothing Then
                If isparamval = True Then
                    rptVitals2.Visible = False
                End If
            End If
            Return True
        Catch ex As Exception
            ' Any failure in binding or range setup is logged with the method name and raw URL,
            ' and the function reports False.
            Dim objError As GenFunction = New GenFunction()
            objError.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes data-min, data-max and data-unit attributes onto the entry boxes of both repeaters,
    ''' so they render into the page markup. Bounds come from row 0 of the given table; a few
    ''' second-line boxes get fixed literal ranges. The parameter shadows the _dt field. It returns
    ''' False after logging if a box or column is missing.
    ''' </summary>
    Private Function RangeSetting(ByVal _dt As DataTable) As Boolean
        Dim hoDto As New HospitalSettingsDto
        Dim hoBLL As New SettingsBLL
        ' Fetched outside the Try, so a failure here goes up to the caller instead of being logged
        ' by this method.
        hoDto = hoBLL.GetHospitalSettings()
        Try

            ' First child of the repeater's first rendered item; FindControl from it searches that
            ' item's naming container. If the repeater rendered no items, this throws and the
            ' catch returns False.
            Dim ctrl As Control = rptVitals1.Controls(0).Controls(0)

            ' With Celsius as the default unit, the range columns are taken as Celsius, and the
            ' Fahrenheit box gets converted bounds: a minimum of 36.5 becomes 36.5*9/5+32 = 97.7
            ' and a maximum of 37.5 becomes 99.5.
            If hoDto.DefaultUnitOfTemp = "C" Then
                CType(ctrl.FindControl("txtTemp"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("TEMP_NORM_MIN")))
                CType(ctrl.FindControl("txtTemp"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("TEMP_NORM_MAX")))
                ' Inside this branch the unit is always "C", so the IIf always yields the Celsius
                ' label.
                CType(ctrl.FindControl("txtTemp"), HtmlInputText).Attributes.Add("data-unit", IIf(hoDto.DefaultUnitOfTemp = "F", "<sup>o</sup>F", "<sup>o</sup>C"))
                Dim min As Double
                Dim max As Double
                Dim maxConverted As Double
                Dim minConverted As Double
                min = Val(_dt.Rows(0)("TEMP_NORM_MIN"))
                max = Val(_dt.Rows(0)("TEMP_NORM_MAX"))
                ' A bound of zero or below stays 0 rather than becoming 32 after conversion.
                If min > 0 Then
                    minConverted = min * 9 / 5 + 32
                End If
                If max > 0 Then
                    maxConverted = max * 9 / 5 + 32
                End If

                CType(ctrl.FindControl("txtTempFaren"), HtmlInputText).Attributes.Add("data-min", minConverted)
                CType(ctrl.FindControl("txtTempFaren"), HtmlInputText).Attributes.Add("data-max", maxConverted)
                CType(ctrl.FindControl("txtTempFaren"), HtmlInputText).Attributes.Add("data-unit", "<sup>o</sup>F")


            Else
                ' Otherwise the range columns are taken as Fahrenheit and are written straight
                ' onto the Fahrenheit box.
                CType(ctrl.FindControl("txtTempFaren"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("TEMP_NORM_MIN")))
                CType(ctrl.FindControl("txtTempFaren"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("TEMP_NORM_MAX")))
                CType(ctrl.FindControl("txtTempFaren"), HtmlInputText).Attributes.Add("data-unit", "<sup>o</sup>F")
                Dim min As Double
                Dim max As Double
                Dim maxConverted As Double
                Dim minConverted As Double

                min = Val(_dt.Rows(0)("TEMP_NORM_MIN"))
                max = Val(_dt.Rows(0)("TEMP_NORM_MAX"))
                If min > 0 Then
                    ' Converted to Celsius and rounded to two places: a minimum of 97 gives
                    ' (97-32)/1.8 = 36.11, and a maximum of 99 gives 37.22.
                    minConverted = Math.Round((min - 32) / 1.8, 2)
                End If
                If max > 0 Then
                    maxConverted = Math.Round((max - 32) / 1.8, 2)
                End If


                CType(ctrl.FindControl("txtTemp"), HtmlInputText).Attributes.Add("data-min", minConverted)
                CType(ctrl.FindControl("txtTemp"), HtmlInputText).Attributes.Add("data-max", maxConverted)
                CType(ctrl.FindControl("txtTemp"), HtmlInputText).Attributes.Add("data-unit", "<sup>o</sup>C")


            End If

            ' The other basic vitals take their bounds directly from the range row, with fixed
            ' unit labels.
            CType(ctrl.FindControl("txtPulse"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("PULSE_NORM_MIN")))
            CType(ctrl.FindControl("txtPulse"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("PULSE_NORM_MAX")))
            CType(ctrl.FindControl("txtPulse"), HtmlInputText).Attributes.Add("data-unit", "/min")


            CType(ctrl.FindControl("txtResp"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("RESP_NORM_MIN")))
            CType(ctrl.FindControl("txtResp"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("RESP_NORM_MAX")))
            CType(ctrl.FindControl("txtResp"), HtmlInputText).Attributes.Add("data-unit", "/min")


            CType(ctrl.FindControl("txtSbp"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("SBP_NORM_MIN")))
            CType(ctrl.FindControl("txtSbp"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("SBP_NORM_MAX")))
            CType(ctrl.FindControl("txtSbp"), HtmlInputText).Attributes.Add("data-unit", "mm Hg")


            CType(ctrl.FindControl("txtDbp"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("DBP_NORM_MIN")))
            CType(ctrl.FindControl("txtDbp"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("DBP_NORM_MAX")))

            CType(ctrl.FindControl("txtDbp"), HtmlInputText).Attributes.Add("data-unit", "mm Hg")
            CType(ctrl.FindControl("txtWeight"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("WEIGHT_MIN")))
            CType(ctrl.FindControl("txtWeight"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("WEIGHT_MAX")))
            CType(ctrl.FindControl("txtWeight"), HtmlInputText).Attributes.Add("data-unit", "Kg")
            CType(ctrl.FindControl("txtHeight"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("HEIGHT_MIN")))
            CType(ctrl.FindControl("txtHeight"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("HEIGHT_MAX")))
            CType(ctrl.FindControl("txtHeight"), HtmlInputText).Attributes.Add("data-unit", "cm")

            ' txtComp15 is the SPO2 box; SaveVital reads it into the SPO2 field.
            CType(ctrl.FindControl("txtComp15"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("SPO2_NORM_MIN")))
            CType(ctrl.FindControl("txtComp15"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("SPO2_NORM_MAX")))
            CType(ctrl.FindControl("txtComp15"), HtmlInputText).Attributes.Add("data-unit", "%")
            ctrl = Nothing
            ' Second repeater's first item. txtComp8 to txtComp13 hold ETCO2, PCO2, HCO3, CVP, pH
            ' and FHS, matching SaveVital, and use literal ranges instead of range-table columns.
            Dim ctrls As Control = rptVitals2.Controls(0).Controls(0)
            CType(ctrls.FindControl("txtComp8"), HtmlInputText).Attributes.Add("data-min", "0")
            CType(ctrls.FindControl("txtComp8"), HtmlInputText).Attributes.Add("data-max", "100")
            CType(ctrls.FindControl("txtComp8"), HtmlInputText).Attributes.Add("data-unit", "%")

            CType(ctrls.FindControl("txtComp9"), HtmlInputText).Attributes.Add("data-min", "0")
            CType(ctrls.FindControl("txtComp9"), HtmlInputText).Attributes.Add("data-max", "100")
            CType(ctrls.FindControl("txtComp9"), HtmlInputText).Attributes.Add("data-unit", "%")

            ' HCO3 gets a fixed range of 22 to 26.
            CType(ctrls.FindControl("txtComp10"), HtmlInputText).Attributes.Add("data-min", "22")
            CType(ctrls.FindControl("txtComp10"), HtmlInputText).Attributes.Add("data-max", "26")
            CType(ctrls.FindControl("txtComp10"), HtmlInputText).Attributes.Add("data-unit", "%")

            CType(ctrls.FindControl("txtComp11"), HtmlInputText).Attributes.Add("data-min", "0")
            CType(ctrls.FindControl("txtComp11"), HtmlInputText).Attributes.Add("data-max", "200")
            CType(ctrls.FindControl("txtComp11"), HtmlInputText).Attributes.Add("data-unit", "mm/H<sub>2</sub>O")


            ' pH gets 0 to 14 with an empty unit label.
            CType(ctrls.FindControl("txtComp12"), HtmlInputText).Attributes.Add("data-min", "0")
            CType(ctrls.FindControl("txtComp12"), HtmlInputText).Attributes.Add("data-max", "14")
            CType(ctrls.FindControl("txtComp12"), HtmlInputText).Attributes.Add("data-unit", "")

            CType(ctrls.FindControl("txtComp13"), HtmlInputText).Attributes.Add("data-min", "100")
            CType(ctrls.FindControl("txtComp13"), HtmlInputText).Attributes.Add("data-max", "200")
            CType(ctrls.FindControl("txtComp13"), HtmlInputText).Attributes.Add("data-unit", "bpm")

            ' Head circumference, Apgar score and abdominal girth take their bounds from the range
            ' row again.
            CType(ctrls.FindControl("txtHeadCircumference"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("HEADC_MIN")))
            CType(ctrls.FindControl("txtHeadCircumference"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("HEADC_MAX")))
            CType(ctrls.FindControl("txtHeadCircumference"), HtmlInputText).Attributes.Add("data-unit", "cm")

            CType(ctrls.FindControl("txtApgarScore"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("VNN_APGAR_NORM_MIN")))
            CType(ctrls.FindControl("txtApgarScore"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("VNN_APGAR_NORM_MAX")))
            CType(ctrls.FindControl("txtApgarScore"), HtmlInputText).Attributes.Add("data-unit", "")

            CType(ctrls.FindControl("txtAbdominalGirth"), HtmlInputText).Attributes.Add("data-min", Val(_dt.Rows(0)("VNN_ABDOMGIRTH_NORM_MIN")))
            CType(ctrls.FindControl("txtAbdominalGirth"), HtmlInputText).Attributes.Add("data-max", Val(_dt.Rows(0)("VNN_ABDOMGIRTH_NORM_MAX")))
            CType(ctrls.FindControl("txtAbdominalGirth"), HtmlInputText).Attributes.Add("data-unit", "cm")
            ctrls = Nothing
            Return True
        Catch ex As Exception
            Dim objError As GenFunction = New GenFunction()
            objError.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Asks the consult layer whether the visit, patient and doctor in the query string allow
    ''' editing; if not, it registers a script that disables every input, select and textarea once
    ''' the document is ready. Errors are logged and the page stays editable.
    ''' </summary>
    Private Sub DisableControls()
        Try
            Dim opBLL As New OpConsultBLL
            Dim IsEditable As Boolean
            IsEditable = opBLL.IsEditable(Request("VisitNo"), Request("pt_no"), Request("DoCode"))
            If Not IsEditable Then
                RunScript("$(document).ready(function() {    $('input, select,  textarea').attr('disabled','disabled'); });")
            End If
        Catch ex As Exception
            Dim objError As GenFunction = New GenFunction()
            objError.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Registers a script block with the ScriptManager, which also works during partial postbacks.
    ''' The key is a timestamp plus the next Rnd value, so several scripts in one request get
    ''' distinct keys; a repeated type and key pair would be ignored. The final True wraps the text
    ''' in script tags.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String)
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now().ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)
    End Sub
    ''' <summary>
    ''' Validates the entries and copies both repeaters' boxes into _vitalDto, then inserts or
    ''' updates the record. On success it rebinds the lists. Each warning path shows a client
    ''' message and returns early, and exceptions end in a ShowError with the message.
    ''' </summary>
    Private Sub SaveVital()
        Dim ipBLL As New IPVitalSignsBLL
        Dim objGenFunc As New GenFunction
        ' Cleared before any check, so VitalDate stays Nothing unless a custom date is parsed and
        ' accepted below.
        _vitalDto.VitalDate = Nothing
        Try
            Dim bResult As Boolean
            If hidAlert.Value = "Y" Then
                RunScript("ShowError('Warning','Enter valid data');")
                ' Each warning exit also queues the client handler setup calls again.
                RecallFunction()
                Exit Sub
            End If
            Dim ctrl As Control = rptVitals1.Controls(0).Controls(0)
            Dim chkDate1 As HtmlInputCheckBox = CType(ctrl.FindControl("chkDateChange1"), HtmlInputCheckBox)
            Dim txtDate1 As HtmlInputText = CType(ctrl.FindControl("txtDate1"), HtmlInputText)
            ' A checked date box means the user chose the reading time; it must parse with the
            ' pattern "dd/MM/yyyy hh:mm tt".
            If chkDate1.Checked Then
                Dim Outdate As Date
                If objGenFunc.ConvertToDate(txtDate1.Value, Outdate, "dd/MM/yyyy hh:mm tt") = False Then
                    ' On a parse failure the date boxes in both repeaters are re-checked and
                    ' shown, so the entered text stays visible; the thrown message then reaches
                    ' the catch and appears as a warning.
                    RunScript("$('#rptVitals2_chkDateChange2').prop('checked', true);")
                    RunScript(" $('#rptVitals2_txtDate2').show();$('#lblNow2').hide();")
                    RunScript("$('#rptVitals1_chkDateChange1').prop('checked', true);")
                    RunScript(" $('#rptVitals1_txtDate1').show();$('#rptVitals1_lblNow1').hide();")
                    Throw New Exception("Please check the date format ")
                End If
                _vitalDto.VitalDate = Outdate
                Dim nDate As Date = System.DateTime.Now()
                ' Cutoff is now minus Session("HospitalTime") hours. With 24, any chosen time at
                ' or before 24 hours ago is blocked.
                Dim opentimedate As Date = nDate.AddHours(Val(Session("HospitalTime")) * -1)
                If Outdate <= opentimedate Then
                    RunScript("$('#rptVitals2_chkDateChange2').prop('checked', true);")
                    RunScript(" $('#rptVitals2_txtDate2').show();$('#lblNow2').hide();")
                    RunScript("$('#rptVitals1_chkDateChange1').prop('checked', true);")
                    RunScript(" $('#rptVitals1_txtDate1').show();$('#rptVitals1_lblNow1').hide();")
                    RunScript(" $('#rptVitals1_txtDate1').focus()")
                    RunScript("ShowError('Warning','Vital entry is blocked for selected date');")
                    ' This exit skips RecallFunction, unlike the other warning exits.
                    Exit Sub
                End If

                ' haveDate tells the save layer that VitalDate carries a chosen time.
                _vitalDto.haveDate = True
            Else
                _vitalDto.haveDate = False
            End If
            ' The blank checks run only when SBP and DBP differ as numbers. With SBP "120" and DBP
            ' "" the values are 120 and 0, so the blank DBP is reported; with both blank, both are
            ' 0 and nothing is reported.
            If Val(CType(ctrl.FindControl("txtSbp"), HtmlInputText).Value) <> Val(CType(ctrl.FindControl("txtDbp"), HtmlInputText).Value) Then
                If CType(ctrl.FindControl("txtSbp"), HtmlInputText).Value.Trim = "" Then
                    RunScript("ShowError('Warning','SBP Value cannot be blank');")
                    CType(ctrl.FindControl("txtSbp"), HtmlInputText).Focus()
                    RecallFunction()
                    Exit Sub
                End If
                If CType(ctrl.FindControl("txtDbp"), HtmlInputText).Value.Trim = "" Then
                    RunScript("ShowError('Warning','DBP Value cannot be blank');")
                    CType(ctrl.FindControl("txtDbp"), HtmlInputText).Focus()
                    RecallFunction()
                    Exit Sub
                End If
            End If
            ' Val reads the leading number and gives 0 for a blank or non-numeric box, so empty
            ' fields are saved as 0; "37.2" gives 37.2.
            _vitalDto.Temperature = Val(CType(ctrl.FindControl("txtTemp"), HtmlInputText).Value)
            _vitalDto.Pulse = Val(CType(ctrl.FindControl("txtPulse"), HtmlInputText).Value)
            _vitalDto.Respiration = Val(CType(ctrl.FindControl("txtResp"), HtmlInputText).Value)
            _vitalDto.SBP = Val(CType(ctrl.FindControl("txtSbp"), HtmlInputText).Value)
            _vitalDto.DBP = Val(CType(ctrl.FindControl("txtDbp"), HtmlInputText).Value)
            _vitalDto.SPO2 = Val(CType(ctrl.FindControl("txtComp15"), HtmlInputText).Value)
            _vitalDto.Weight = Val(CType(ctrl.FindControl("txtWeight"), HtmlInputText).Value)
            _vitalDto.Height = Val(CType(ctrl.FindControl("txtHeight"), HtmlInputText).Value)
            ' BMI is saved as shown in its box; nothing here computes it from weight and height.
            _vitalDto.BMI = Val(CType(ctrl.FindControl("txtBMI"), HtmlInputText).Value)
            _vitalDto.FiO2 = Val(CType(ctrl.FindControl("txtFiO2"), HtmlInputText).Value)
            ctrl = Nothing
            ' Second-line values come from the second repeater's first item; the box names map as
            ' in RangeSetting.
            ctrl = rptVitals2.Controls(0).Controls(0)
            _vitalDto.ETCO2 = Val(CType(ctrl.FindControl("txtComp8"), HtmlInputText).Value)
            _vitalDto.PCO2 = Val(CType(ctrl.FindControl("txtComp9"), HtmlInputText).Value)
            _vitalDto.HCO3 = Val(CType(ctrl.FindControl("txtComp10"), HtmlInputText).Value)
            _vitalDto.CVP = Val(CType(ctrl.FindControl("txtComp11"), HtmlInputText).Value)
            _vitalDto.pH = Val(CType(ctrl.FindControl("txtComp12"), HtmlInputText).Value)
            _vitalDto.FHS = Val(CType(ctrl.FindControl("txtComp13"), HtmlInputText).Value)
            _vitalDto.HeadCircumference = Val(CType(ctrl.FindControl("txtHeadCircumference"), HtmlInputText).Value)
            _vitalDto.ApgarScore = Val(CType(ctrl.FindControl("txtApgarScore"), HtmlInputText).Value)
            _vitalDto.AbdominalGirth = Val(CType(ctrl.FindControl("txtAbdominalGirth"), HtmlInputText).Value)
            _vitalDto.PaO2 = Val(CType(ctrl.FindControl("txtPaO2"), HtmlInputText).Value)
            _vitalDto.GSCscore = Val(CType(ctrl.FindControl("txtGSCscore"), HtmlInputText).Value)
            ' Bowel wash is stored as "Y" or "N", the same values the second-line filter and the
            ' edit handlers test.
            If CType(ctrl.FindControl("chkBowelWash"), HtmlInputCheckBox).Checked = True Then
                _vitalDto.BowelWash = "Y"
            Else
                _vitalDto.BowelWash = "N"
            End If
            ' DataFrom carries the SaveFrom query value, such as "DT".
            _vitalDto.DataFrom = Request("SaveFrom")
            ctrl = Nothing
            _vitalDto.IpNo = Request("IpNo")
            _vitalDto.DoCode = Request("DoCode")
            _vitalDto.UserCode = Session("UserCode")
            ' HoCode must be in the session; if it is missing, ToString throws and the catch
            ' reports the error.
            _vitalDto.MultiHospitalCode = Session("HoCode").ToString.Trim
            ctrl = rptVitals1.Controls(0).Controls(0)
            ' The nothing-entered check looks at seven basic boxes (DBP, BMI and FiO2 are not
            ' among them). Only when all seven are blank does it look at the second-line boxes.
            If CType(ctrl.FindControl("txtTemp"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrl.FindControl("txtPulse"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrl.FindControl("txtResp"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrl.FindControl("txtSbp"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrl.FindControl("txtComp15"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrl.FindControl("txtWeight"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrl.FindControl("txtHeight"), HtmlInputText).Value.Trim = "" Then
                Dim ctrls As Control = rptVitals2.Controls(0).Controls(0)

                ' Nine second-line boxes are checked; PaO2, GSC score and bowel wash do not count
                ' as an entry.
                If CType(ctrls.FindControl("txtComp8"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrls.FindControl("txtComp9"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrls.FindControl("txtComp10"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrls.FindControl("txtComp11"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrls.FindControl("txtComp12"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrls.FindControl("txtComp13"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrls.FindControl("txtHeadCircumference"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrls.FindControl("txtApgarScore"), HtmlInputText).Value.Trim = "" AndAlso CType(ctrls.FindControl("txtAbdominalGirth"), HtmlInputText).Value.Trim = "" Then
                    RunScript("ShowError('Warning','Please enter any vital');")
                    RecallFunction()
                    Exit Sub
                End If
                ctrls = Nothing
            End If

            ctrl = Nothing
            ' In edit mode the stored serial selects the record to update; otherwise an empty
            ' serial asks for a new record.
            If Me.hidMode.Value = "Edit" Then
                bResult = ipBLL.SaveNSVitalSigns(_vitalDto, hidsSlno.Value, hidCallFrom.Value)
                If bResult = True Then
                    RunScript("ShowSuccess();")
                    ' Rebinding after a successful save shows the new reading; when the layer
                    ' returns False, no message is queued.
                    FillVitals()
                    RecallFunction()
                    ' Mode and serial are cleared so the next save inserts a new record.
                    Me.hidMode.Value = ""
                    Me.hidsSlno.Value = ""


                End If
            Else
                bResult = ipBLL.SaveNSVitalSigns(_vitalDto, "", hidCallFrom.Value)
                If bResult = True Then
                    RunScript("ShowSuccess();")
                    FillVitals()
                    RecallFunction()
                End If
            End If

        Catch ex As Exception
            objGenFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' The message is JavaScript-encoded so quotes in it cannot break the ShowError call.
            RunScript("ShowError('Warning','" & System.Web.HttpUtility.JavaScriptStringEncode(ex.Message) & "');")
        End Try
    End Sub

    ''' <summary>
    ''' Queues calls to the client functions named below each time it is called; SaveVital uses it
    ''' after warnings and after a successful save, and it is the only helper that also calls
    ''' DatePickerInitial.
    ''' </summary>
    Private Sub RecallFunction()
        RunScript(" RpeaterFocus();")
        RunScript(" RepeaterBlur();")
        RunScript(" repeaterKeyup();")
        RunScript("  RepeaterKeyDown();")
        RunScript("DatePickerInitial();")
    End Sub

    ''' <summary>
    ''' Checks the session on every request. The lists are bound and the chart date boxes filled
    ''' only on the first load; on a postback the repeaters keep their items from view state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objGenFunc As New GenFunction
        objGenFunc.CheckSession()
        If Not IsPostBack Then
            FillVitals()
            TxtFromDate.Value = Request("AdmitDate")
            ' The chart's end date defaults to today in dd/MM/yyyy.
            TxttoDate.Value = objGenFunc.GetDateString(Date.Now().Date, "dd/MM/yyyy")

        Else
            hdnChanged.Value = "1"
        End If

        ' In "DT" mode the chart, previous and skip buttons are hidden on every request.
        If Request("SaveFrom") = "DT" Then
            btnChart.Visible = False
            btnPrev.Visible = False
            btnSkip.Visible = False
        End If
        ' Set on every request, including postbacks, so edits and saves always see the current
        ' CallFrom value.
        If Request("CallFrom") <> "" Then
            hidCallFrom.Value = Request("CallFrom").ToString.Trim
        Else
            hidCallFrom.Value = "N"
        End If
        'Newly added code for markup the text 
        RunScript(" RpeaterFocus();")
        RunScript("  RepeaterBlur();")
        RunScript(" repeaterKeyup();")
        RunScript("  RepeaterKeyDown();")
    End Sub

    ''' <summary>
    ''' Checks the session before saving; SaveVital does all validation and messaging.
    ''' </summary>
    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        Dim objGenFunc As New GenFunction
        objGenFunc.CheckSession()
        SaveVital()
    End Sub


    ''' <summary>
    ''' Handles the edit icon in the first list. It reloads the readings, finds the clicked record
    ''' by serial (the command argument) and user code (the item's hidden field), and copies its
    ''' values into the entry boxes of both repeaters. It then queues scripts that show the record's
    ''' date.
    ''' </summary>
    Protected Sub rptVitals1_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles rptVitals1.ItemCommand
        Try
            Dim dt As New DataTable
            Dim ipBLL As New Cylaza.Mediware.CAS.Domain.IPVitalSignsBLL
            Dim dtVital As DataRow()
            Dim objGenFunction As New GenFunction
            If e.CommandName = "EditRow" Then
                Me.hdnChanged.Value = 0
                ' This local hidden field belongs to the clicked item and hides the page-level
                ' field of the same name, which is set through Me below.
                Dim hidNaCode As HtmlInputHidden = CType(rptVitals1.Items(e.Item.ItemIndex).FindControl("hidNaCode"), HtmlInputHidden)
                dt = ipBLL.GetDataForNursingStationVitals(Request("IpNo"), 10, hidCallFrom.Value)
                ' Serial plus user code are used together to pick the record from the reloaded
                ' data.
                dtVital = dt.Select(" VT_SLNO='" & e.CommandArgument.ToString() & "' AND US_CODE='" & hidNaCode.Value & "' ")
                ' Edit mode is set only when the record is found; with no match, the boxes are
                ' left alone and the handler exits before any script runs.
                If dtVital.Length > 0 Then
                    Me.hidMode.Value = "Edit"
                    Me.hidNaCode.Value = hidNaCode.Value
                    Me.hidsSlno.Value = e.CommandArgument.ToString
                End If

                'Newly added code for  Vitals2 changes
                If dtVital.Length > 0 Then

                    Dim Temc As Double
                    Dim Temf As Double
                    ' Read first so the Fahrenheit box can be filled below; this treats the stored
                    ' Temperature as Celsius.
                    Temc = dtVital(0)("Temperature")

                    Dim ctrl As Control = rptVitals1.Controls(0).Controls(0)
                    ' A stored 0, which is what an empty box saves as, is shown as a blank box
                    ' again.
                    CType(ctrl.FindControl("txtTemp"), HtmlInputText).Value = IIf(dtVital(0)("Temperature") = 0, "", dtVital(0)("Temperature"))
                    CType(ctrl.FindControl("txtPulse"), HtmlInputText).Value = IIf(dtVital(0)("Pulse") = 0, "", dtVital(0)("Pulse"))
                    CType(ctrl.FindControl("txtResp"), HtmlInputText).Value = IIf(dtVital(0)("Respiration") = 0, "", dtVital(0)("Respiration"))
                    CType(ctrl.FindControl("txtSbp"), HtmlInputText).Value = IIf(dtVital(0)("SBP") = 0, "", dtVital(0)("SBP"))
                    CType(ctrl.FindControl("txtDbp"), HtmlInputText).Value = IIf(dtVital(0)("DBP") = 0, "", dtVital(0)("DBP"))
                    CType(ctrl.FindControl("txtComp15"), HtmlInputText).Value = IIf(dtVital(0)("SPO2") = 0, "", dtVital(0)("SPO2"))
                    CType(ctrl.FindControl("txtWeight"), HtmlInputText).Value = IIf(dtVital(0)("WEIGHT") = 0, "", dtVital(0)("WEIGHT"))
                    CType(ctrl.FindControl("txtHeight"), HtmlInputText).Value = IIf(dtVital(0)("HEIGHT") = 0, "", dtVital(0)("HEIGHT"))
                    CType(ctrl.FindControl("txtBMI"), HtmlInputText).Value = IIf(dtVital(0)("BMI") = 0, "", dtVital(0)("BMI"))
                    CType(ctrl.FindControl("txtFiO2"), HtmlInputText).Value = IIf(dtVital(0)("FiO2") = 0, "", dtVital(0)("FiO2"))

                    Dim strDate As String = ""
                    ' The date is written to both repeaters in the same pattern SaveVital parses.
                    strDate = objGenFunction.GetDateString(dtVital(0)("VTD_DATE"), "dd/MM/yyyy hh:mm tt")
                    CType(ctrl.FindControl("txtDate1"), HtmlInputText).Value = strDate
                    Dim ctrls As Control = rptVitals2.Controls(0).Controls(0)
                    CType(ctrls.FindControl("txtDate2"), HtmlInputText).Value = strDate
                    ' The Fahrenheit box is set only for a positive temperature: 37 becomes
                    ' 37*9/5+32 = 98.6. Otherwise it keeps its earlier value.
                    If Temc > 0 Then
                        Temf = Temc * 9 / 5 + 32
                        CType(ctrl.FindControl("txtTempFaren"), HtmlInputText).Value = Temf
                    End If
                    ctrl = Nothing
                End If
                If dtVital.Length > 0 Then
                    Dim ctrl As Control = rptVitals2.Controls(0).Controls(0)
                    CType(ctrl.FindControl("txtComp8"), HtmlInputText).Value = IIf(dtVital(0)("ETCO2") = 0, "", dtVital(0)("ETCO2"))
                    CType(ctrl.FindControl("txtComp9"), HtmlInputText).Value = IIf(dtVital(0)("PCO2") = 0, "", dtVital(0)("PCO2"))
                    CType(ctrl.FindControl("txtComp10"), HtmlInputText).Value = IIf(dtVital(0)("HCO3") = 0, "", dtVital(0)("HCO3"))
                    CType(ctrl.FindControl("txtComp11"), HtmlInputText).Value = IIf(dtVital(0)("CVP") = 0, "", dtVital(0)("CVP"))
                    CType(ctrl.FindControl("txtComp12"), HtmlInputText).Value = IIf(dtVital(0)("PH") = 0, "", dtVital(0)("PH"))
                    CType(ctrl.FindControl("txtComp13"), HtmlInputText).Value = IIf(dtVital(0)("FHS") = 0, "", dtVital(0)("FHS"))
                    CType(ctrl.FindControl("txtHeadCircumference"), HtmlInputText).Value = IIf(dtVital(0)("HC") = 0, "", dtVital(0)("HC"))
                    CType(ctrl.FindControl("txtApgarScore"), HtmlInputText).Value = IIf(dtVital(0)("Apgar_Score") = 0, "", dtVital(0)("Apgar_Score"))
                    CType(ctrl.FindControl("txtAbdominalGirth"), HtmlInputText).Value = IIf(dtVital(0)("AbdomGirth") = 0, "", dtVital(0)("AbdomGirth"))
                    CType(ctrl.FindControl("txtPaO2"), HtmlInputText).Value = IIf(dtVital(0)("PaO2") = 0, "", dtVital(0)("PaO2"))
                    CType(ctrl.FindControl("txtGSCscore"), HtmlInputText).Value = IIf(dtVital(0)("GSCscore") = 0, "", dtVital(0)("GSCscore"))
                    ' The bowel-wash box is ticked only for a stored "Y".
                    CType(ctrl.FindControl("chkBowelWash"), HtmlInputCheckBox).Checked = dtVital(0)("BowelWash") = "Y"

                    ctrl = Nothing
                End If
                If dtVital.Length = 0 Then Exit Sub
                ' The record's date is turned into text with the default Date formatting when
                ' passed to datepickerSet.
                Dim dat As Date = CType(dtVital(0)("VTD_DATE"), Date)

                RunScript("  loadDateVital();")
                RunScript(" datepickerSet('rptVitals1_txtDate1','" & dat & "')")
                ' Ticking both date boxes makes the next SaveVital treat the record's time as a
                ' chosen date, so the HospitalTime cutoff applies to it.
                RunScript("$('#rptVitals1_chkDateChange1').prop('checked', true);")
                RunScript(" $('#rptVitals1_txtDate1').show();$('#rptVitals1_lblNow1').hide();")
                RunScript("$('#rptVitals2_chkDateChange2').prop('checked', true);")
                RunScript(" $('#rptVitals2_txtDate2').show();$('#lblNow2').hide();")

                RunScript(" RpeaterFocus();")
                RunScript("  RepeaterBlur();")
                RunScript(" repeaterKeyup();")
                RunScript("  RepeaterKeyDown();")
            End If
        Catch ex As Exception
            Dim objError As New GenFunction
            objError.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to Add/Remove Vitals.');")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the edit icon in the second list, filling both repeaters the same way as the first
    ''' handler. It differs in three ways: it does not fill the Fahrenheit box, it runs the date
    ''' scripts even when no record matches, and it always re-enables the save button at the end.
    ''' </summary>
    Protected Sub rptVitals2_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles rptVitals2.ItemCommand
        Try

            Dim dt As New DataTable
            Dim ipBLL As New Cylaza.Mediware.CAS.Domain.IPVitalSignsBLL

            Dim dtVital As DataRow()
            Dim objGenFunction As New GenFunction
            Dim dat As Date
            If e.CommandName = "EditRow" Then
                Me.hdnChanged.Value = 0
                Dim hidNaCode As HtmlInputHidden = CType(rptVitals2.Items(e.Item.ItemIndex).FindControl("hidNaCode"), HtmlInputHidden)
                dt = ipBLL.GetDataForNursingStationVitals(Request("IpNo"), 10, hidCallFrom.Value)
                dtVital = dt.Select(" VT_SLNO='" & e.CommandArgument.ToString() & "' AND US_CODE='" & hidNaCode.Value & "' ")
                If dtVital.Length > 0 Then
                    Me.hidMode.Value = "Edit"
                    Me.hidNaCode.Value = hidNaCode.Value
                    Me.hidsSlno.Value = e.CommandArgument.ToString
                    Dim ctrl As Control = rptVitals1.Controls(0).Controls(0)
                    CType(ctrl.FindControl("txtTemp"), HtmlInputText).Value = IIf(dtVital(0)("Temperature") = 0, "", dtVital(0)("Temperature"))
                    CType(ctrl.FindControl("txtPulse"), HtmlInputText).Value = IIf(dtVital(0)("Pulse") = 0, "", dtVital(0)("Pulse"))
                    CType(ctrl.FindControl("txtResp"), HtmlInputText).Value = IIf(dtVital(0)("Respiration") = 0, "", dtVital(0)("Respiration"))
                    CType(ctrl.FindControl("txtSbp"), HtmlInputText).Value = IIf(dtVital(0)("SBP") = 0, "", dtVital(0)("SBP"))
                    CType(ctrl.FindControl("txtDbp"), HtmlInputText).Value = IIf(dtVital(0)("DBP") = 0, "", dtVital(0)("DBP"))
                    CType(ctrl.FindControl("txtComp15"), HtmlInputText).Value = IIf(dtVital(0)("SPO2") = 0, "", dtVital(0)("SPO2"))
                    CType(ctrl.FindControl("txtWeight"), HtmlInputText).Value = IIf(dtVital(0)("WEIGHT") = 0, "", dtVital(0)("WEIGHT"))
                    CType(ctrl.FindControl("txtHeight"), HtmlInputText).Value = IIf(dtVital(0)("HEIGHT") = 0, "", dtVital(0)("HEIGHT"))
                    CType(ctrl.FindControl("txtBMI"), HtmlInputText).Value = IIf(dtVital(0)("BMI") = 0, "", dtVital(0)("BMI"))
                    CType(ctrl.FindControl("txtFiO2"), HtmlInputText).Value = IIf(dtVital(0)("FiO2") = 0, "", dtVital(0)("FiO2"))
                    ctrl = Nothing

                    ctrl = rptVitals2.Controls(0).Controls(0)
                    CType(ctrl.FindControl("txtComp8"), HtmlInputText).Value = IIf(dtVital(0)("ETCO2") = 0, "", dtVital(0)("ETCO2"))
                    CType(ctrl.FindControl("txtComp9"), HtmlInputText).Value = IIf(dtVital(0)("PCO2") = 0, "", dtVital(0)("PCO2"))
                    CType(ctrl.FindControl("txtComp10"), HtmlInputText).Value = IIf(dtVital(0)("HCO3") = 0, "", dtVital(0)("HCO3"))
                    CType(ctrl.FindControl("txtComp11"), HtmlInputText).Value = IIf(dtVital(0)("CVP") = 0, "", dtVital(0)("CVP"))
                    CType(ctrl.FindControl("txtComp12"), HtmlInputText).Value = IIf(dtVital(0)("PH") = 0, "", dtVital(0)("PH"))
                    CType(ctrl.FindControl("txtComp13"), HtmlInputText).Value = IIf(dtVital(0)("FHS") = 0, "", dtVital(0)("FHS"))
                    CType(ctrl.FindControl("txtHeadCircumference"), HtmlInputText).Value = IIf(dtVital(0)("HC") = 0, "", dtVital(0)("HC"))
                    CType(ctrl.FindControl("txtApgarScore"), HtmlInputText).Value = IIf(dtVital(0)("Apgar_Score") = 0, "", dtVital(0)("Apgar_Score"))
                    CType(ctrl.FindControl("txtAbdominalGirth"), HtmlInputText).Value = IIf(dtVital(0)("AbdomGirth") = 0, "", dtVital(0)("AbdomGirth"))
                    CType(ctrl.FindControl("txtPaO2"), HtmlInputText).Value = IIf(dtVital(0)("PaO2") = 0, "", dtVital(0)("PaO2"))
                    CType(ctrl.FindControl("txtGSCscore"), HtmlInputText).Value = IIf(dtVital(0)("GSCscore") = 0, "", dtVital(0)("GSCscore"))

                    ' The bowel-wash box is ticked only for a stored "Y".
                    CType(ctrl.FindControl("chkBowelWash"), HtmlInputCheckBox).Checked = dtVital(0)("BowelWash") = "Y"
                    Dim strDate As String = ""
                    strDate = objGenFunction.GetDateString(dtVital(0)("VTD_DATE"), "dd/MM/yyyy hh:mm tt")
                    CType(ctrl.FindControl("txtDate2"), HtmlInputText).Value = strDate
                    ctrl = rptVitals1.Controls(0).Controls(0)
                    CType(ctrl.FindControl("txtDate1"), HtmlInputText).Value = strDate

                    ' With no matching record, dat keeps the default Date value, and that value
                    ' goes to datepickerSet.
                    dat = CType(dtVital(0)("VTD_DATE"), Date)
                    ctrl = Nothing

                End If
                RunScript("  loadDateVital();")
                RunScript(" datepickerSet('rptVitals2_txtDate2','" & dat & "')")
                RunScript("$('#rptVitals2_chkDateChange2').prop('checked', true);")
                RunScript(" $('#rptVitals2_txtDate2').show();$('#lblNow2').hide();")
                RunScript("$('#rptVitals1_chkDateChange1').prop('checked', true);")
                RunScript(" $('#rptVitals1_txtDate1').show();$('#rptVitals1_lblNow1').hide();")
                RunScript(" RpeaterFocus();")
                RunScript("  RepeaterBlur();")
                RunScript(" repeaterKeyup();")
                RunScript("  RepeaterKeyDown();")
            End If

        Catch ex As Exception
            Dim objError As New GenFunction
            objError.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Failed to Add/Remove Vitals.');")
        Finally
            ' Runs after every command, EditRow or not and success or failure, removing the
            ' disabled attribute from btSave.
            RunScript("$('#btSave').removeAttr('disabled');")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the edit icon only on data rows whose hidden date falls within the last
    ''' Session("HospitalTime") hours; with 24, a row from 30 hours ago has no icon. Header and
    ''' footer items are skipped.
    ''' </summary>
    Protected Sub rptVitals1_ItemDataBound(source As Object, e As RepeaterItemEventArgs) Handles rptVitals1.ItemDataBound
        Dim objGenFunc As New GenFunction
        objGenFunc.CheckSession()
        Dim datVital As Date
        If (e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item) Then
            objGenFunc.ConvertToDate(CType(e.Item.FindControl("hidDate"), HtmlInputHidden).Value, datVital, "dd/MM/yyyy hh:mm tt")
            ' The session value is multiplied by -1 to go back that many hours from now.
            If datVital >= Date.Now.AddHours(Session("HospitalTime") * -1) Then
                e.Item.FindControl("imgEdit").Visible = True

            Else
                e.Item.FindControl("imgEdit").Visible = False
            End If


        End If

    End Sub

    ''' <summary>
    ''' Same edit-icon rule as the first list, plus ticking the row's bowel-wash box from its hidden
    ''' "Y" value.
    ''' </summary>
    Protected Sub rptVitals2_ItemDataBound(source As Object, e As RepeaterItemEventArgs) Handles rptVitals2.ItemDataBound
        Dim objGenFunc As New GenFunction
        objGenFunc.CheckSession()
        Dim datVital As Date
        If (e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item) Then
            objGenFunc.ConvertToDate(CType(e.Item.FindControl("hidDate"), HtmlInputHidden).Value, datVital, "dd/MM/yyyy hh:mm tt")
            If datVital >= Date.Now.AddHours(Session("HospitalTime") * -1) Then
                e.Item.FindControl("imgEdit").Visible = True

            Else
                e.Item.FindControl("imgEdit").Visible = False
            End If
            If CType(e.Item.FindControl("hidBowelWash"), HtmlInputHidden).Value = "Y" Then
                CType(e.Item.FindControl("chkBowelWashing"), HtmlInputCheckBox).Checked = True
            Else
                CType(e.Item.FindControl("chkBowelWashing"), HtmlInputCheckBox).Checked = False
            End If

        End If


    End Sub

    ''' <summary>
    ''' Page web method with session access that returns chart XML for one IpNo. paramData needs
    ''' keys IpNO, Callfrom, FromDate and ToDate (dd/MM/yyyy), plus one flag per series, and a
    ''' series is included only when its flag is exactly "True". It returns an empty string when no
    ''' reading in the range has a nonzero measure.
    ''' </summary>
    <WebMethod(EnableSession:=True)> _
    Public Shared Function TprChart(ByVal paramData As Dictionary(Of String, String)) As String
        Dim ipBLL As New IPVitalSignsBLL
        Dim dtscreen As New DataTable
        Dim drscreen() As DataRow
        Dim objGenFun As New GenFunction
        Dim strTemp As String = ""
        Dim strPulse As String = ""
        Dim strResp As String = ""
        Dim strPH As String = ""
        Dim strPCO2 As String = ""
        Dim strSysBP As String = ""
        Dim strDiaBP As String = ""
        Dim strHCO3 As String = ""
        Dim strRBS As String = ""
        Dim strFhs As String = ""
        Dim strCvp As String = ""
        Dim strSpo2 As String = ""
        Dim strETCO2 As String = ""
        Dim strBSTemp As StringBuilder = New StringBuilder
        Dim rowVitalData As DataRow
        Dim toDate As Date
        Dim fromDate As Date
        Dim whr As String = ""
        objGenFun.CheckSession()
        dtscreen = ipBLL.GetDataForNursingStationVitals(paramData("IpNO"), 10, paramData("Callfrom"))
        objGenFun.ConvertToDate(paramData("FromDate"), fromDate, "dd/MM/yyyy")
        objGenFun.ConvertToDate(paramData("ToDate"), toDate, "dd/MM/yyyy")
        ' The range runs from FromDate up to, but not including, the day after ToDate, so all of
        ' ToDate's day is included. Both dates go into the filter text using their default string
        ' form.
        whr = "VTD_DATE >= '" & fromDate & "' and VTD_DATE < '" & toDate.AddDays(1) & "'"
        Dim dr() As DataRow = dtscreen.Select(whr)
        ' CopyToDataTable throws on an empty row set, so it is called only when rows exist.
        If dr.Count > 0 Then
            Dim dtscreen1 As DataTable = dr.CopyToDataTable
            ' Used only to check that some row in range has a nonzero measure; the loop below
            ' filters again with the same expression and sorts.
            drscreen = dtscreen1.Select("Temperature<>0 or Pulse<>0 or Respiration<>0 or SBP<>0  or DBP<>0 or SPO2<>0 or PCO2<>0 or ETCO2<>0 or HCO3<>0 or CVP<>0 or Ph<>0 or FHS<>0 or RBS<>0 ")
            If drscreen.Length > 0 Then
                ' Chart root element with fixed display attributes; it is written only when there
                ' is data.
                strBSTemp.Append("<chart palette='2' " & " hovercapbg='FFCCFF' toolTipBorder='FFFF99'" & " divLineColor='FFFFFF' divLineAlpha='80'" & " bgcolor='FFFFFF' showShadow='2' showValues='1'" & " canvasBgColor='FFFFFF' canvasBorderColor='FFFFFF'" & " canvasBorderThickness='1' canvasBaseColor='FFFFFF'" & " zeroPlaneColor='FFFFFF' canvasBaseAlpha='50' divLineIsDashed='0'" & " divLineDashLen='0' divLineDashGap='0'" & " numberPrefix='' numberSuffix='' chartTopMargin='30'" & " chartBottomMargin='40'  chartLeftMargin='40'  chartRightMargin='40'" & " useRoundEdges='2' legendBorderAlpha='1' >")
                ' Each chosen series gets an opening dataset tag; an unchosen one stays empty and
                ' drops out of the final concatenation.
                If paramData("Temp") = "True" Then
                    strTemp = "<dataset seriesName='Temperature(C)' color='66FF33'>"

                End If
                If paramData("Pulse") = "True" Then
                    strPulse = "<dataset seriesName='Pulse(/min)' color='CC0000'>"
                End If

                If paramData("Resp") = "True" Then
                    strResp = "<dataset seriesName='Respiration(/min)' color='0099FF'>"
                End If

                If paramData("SBP") = "True" Then
                    strSysBP = "<dataset seriesName='SBP(mmHg)' color='FF33FF'>"
                End If

                If paramData("DBP") = "True" Then
                    strDiaBP = "<dataset seriesName='DBP(mmHg)' color='CC9900'>"
                End If
                If paramData("Spo2") = "True" Then
                    strSpo2 = "<dataset seriesName='SPO2(%)' color='999999'>"
                End If

                If paramData("PCO2") = "True" Then
                    strPCO2 = "<dataset seriesName='PCO2(%)' color='993300'>"
                End If

                If paramData("ETCO2") = "True" Then
                    strETCO2 = "<dataset seriesName='ETCO2(%)' color='003300'>"
                End If

                ' The HCO3 series is switched by the key "HCO2".
                If paramData("HCO2") = "True" Then
                    strHCO3 = "<dataset seriesName='HCO3(%)' color='FFCC66'>"
                End If
                If paramData("CVP") = "True" Then
                    strCvp = "<dataset seriesName='CVP(mm/H2O)' color='0033FF'>"
                End If
                If paramData("Ph") = "True" Then
                    strPH = "<dataset seriesName='pH' color='00FFFF'>"
                End If
                If paramData("FHS") = "True" Then
                    strFhs = "<dataset seriesName='FHS(bpm)' color='FF33CC'>"
                End If
                If paramData("RBS") = "True" Then
                    ' The RBS series carries the label GRBS.
                    strRBS = "<dataset seriesName='GRBS(mg/dL)' color='8A2BE2'>"
                End If
                'Add Categories
                strBSTemp.Append("<categories>")
                ' Newest reading first. Each row adds one category and one set to every chosen
                ' series, so every dataset has as many values as there are categories and in the
                ' same order.
                For Each rowVitalData In dtscreen1.Select("Temperature<>0 or Pulse<>0 or Respiration<>0 or SBP<>0  or DBP<>0 or SPO2<>0 or PCO2<>0 or ETCO2<>0 or HCO3<>0 or CVP<>0 or Ph<>0 or FHS<>0 or RBS<>0 ", "VTD_DATE desc")
                    ' Labels use the invariant culture, so the format does not depend on the
                    ' server culture.
                    strBSTemp.Append("<category Label='" & CDate(rowVitalData("VTD_DATE")).ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture) & "'/>")

                    If paramData("Temp") = "True" Then
                        ' Values are written with their default string form, and zeros are
                        ' included as points.
                        strTemp += "<set value='" & rowVitalData("TEMPERATURE") & "' /> "
                    End If
                    If paramData("Pulse") = "True" Then
                        strPulse += "<set value='" & rowVitalData("PULSE") & "' /> "
                    End If
                    If paramData("Resp") = "True" Then
                        strResp += "<set value='" & rowVitalData("RESPIRATION") & "' /> "
                    End If
                    If paramData("SBP") = "True" Then
                        strSysBP += "<set value='" & rowVitalData("SBP") & "' /> "
                    End If
                    If paramData("DBP") = "True" Then
                        strDiaBP += "<set value='" & rowVitalData("DBP") & "' /> "
                    End If
                    If paramData("Spo2") = "True" Then
                        strSpo2 += "<set value='" & rowVitalData("SPO2") & "' /> "
                    End If
                    If paramData("PCO2") = "True" Then
                        strPCO2 += "<set value='" & rowVitalData("PCO2") & "' /> "
                    End If
                    If paramData("ETCO2") = "True" Then
                        strETCO2 += "<set value='" & rowVitalData("ETCO2") & "' /> "
                    End If

                    If paramData("HCO2") = "True" Then
                        strHCO3 += "<set value='" & rowVitalData("HCO3") & "' /> "
                    End If
                    If paramData("CVP") = "True" Then
                        strCvp += "<set value='" & rowVitalData("CVP") & "' /> "
                    End If
                    If paramData("Ph") = "True" Then
                        strPH += "<set value='" & rowVitalData("PH") & "' /> "
                    End If
                    If paramData("FHS") = "True" Then
                        strFhs += "<set value='" & rowVitalData("FHS") & "' /> "
                    End If
                    If paramData("RBS") = "True" Then
                        strRBS += "<set value='" & rowVitalData("RBS") & "' /> "
                    End If
                Next rowVitalData

                'End category
                strBSTemp.Append("</categories>")

                If paramData("Temp") = "True" Then
                    strTemp += "</dataset>"
                End If

                If paramData("Pulse") = "True" Then
                    strPulse += "</dataset>"
                End If
                If paramData("Resp") = "True" Then
                    strResp += "</dataset>"
                End If
                If paramData("SBP") = "True" Then
                    strSysBP += "</dataset>"
                End If

                If paramData("DBP") = "True" Then
                    strDiaBP += "</dataset>"
                End If
                If paramData("Spo2") = "True" Then
                    strSpo2 += "</dataset>"
                End If

                If paramData("PCO2") = "True" Then
                    strPCO2 += "</dataset>"
                End If
                If paramData("ETCO2") = "True" Then
                    strETCO2 += "</dataset>"
                End If

                If paramData("HCO2") = "True" Then
                    strHCO3 += "</dataset>"
                End If

                If paramData("CVP") = "True" Then
                    strCvp += "</dataset>"
                End If
                If paramData("Ph") = "True" Then
                    strPH += "</dataset>"
                End If
                If paramData("FHS") = "True" Then
                    strFhs += "</dataset>"
                End If
                If paramData("RBS") = "True" Then
                    strRBS += "</dataset>"
                End If
                ' The order here fixes the series order in the chart; the root tag is closed only
                ' inside this branch.
                strBSTemp.Append(strTemp & strPulse & strResp & strSysBP & strDiaBP & strSpo2 & strPCO2 & strETCO2 & strHCO3 & strCvp & strPH & strFhs & strRBS & "</chart>")
            End If
        End If
        ' Empty when there is nothing in range or no nonzero reading.
        Return strBSTemp.ToString
    End Function

    Protected Sub rptVitals1_Load(sender As Object, e As EventArgs) Handles rptVitals1.Load

    End Sub

End Class
