Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>An inpatient's vitals entries as the nursing station records them.</summary>
    Public Class IPVitalSignsBLL

        ''' <summary>
        ''' Holds no connection of its own; every call through it opens and closes a fresh one.
        ''' </summary>
        Private _db As New ClassDbFunctions

        ''' <summary>
        ''' The inpatient's newest entries, at most count of them, newest first, with the name of the
        ''' user who entered each one and the temperature in Fahrenheit beside the Celsius one.
        ''' </summary>
        Public Function GetDataForNursingStationVitals(ByVal ipNo As String, ByVal count As Integer, ByVal callFrom As String) As DataTable
            ' The LEFT JOIN keeps entries whose us_code has no usermaster row, and their USERNAME
            ' comes back NULL. The quoted aliases keep the mixed-case column names the page reads,
            ' since PostgreSQL would fold unquoted ones to lower case. Fahrenheit is C × 9 / 5 +
            ' 32 rounded to 2 places, so 37.1 gives 66.78 + 32 = 98.78. vt_slno breaks ties
            ' between equal dates, and LIMIT @count caps the rows.
            Return _db.GetDataTable("SELECT v.vt_slno AS ""VT_SLNO"", v.us_code AS ""US_CODE"", u.username AS ""USERNAME"", v.vtd_date AS ""VTD_DATE"", " &
                "v.temperature AS ""Temperature"", round((v.temperature * 9 / 5 + 32)::numeric, 2)::float8 AS ""FarenHeat"", v.pulse AS ""Pulse"", " &
                "v.respiration AS ""Respiration"", v.sbp AS ""SBP"", v.dbp AS ""DBP"", v.spo2 AS ""SPO2"", v.weight AS ""WEIGHT"", v.height AS ""HEIGHT"", " &
                "v.bmi AS ""BMI"", v.fio2 AS ""FiO2"", v.etco2 AS ""ETCO2"", v.pco2 AS ""PCO2"", v.hco3 AS ""HCO3"", v.cvp AS ""CVP"", v.ph AS ""PH"", " &
                "v.fhs AS ""FHS"", v.rbs AS ""RBS"", v.hc AS ""HC"", v.apgar_score AS ""Apgar_Score"", v.abdomgirth AS ""AbdomGirth"", v.pao2 AS ""PaO2"", " &
                "v.gscscore AS ""GSCscore"", v.bowelwash AS ""BowelWash"" " &
                "FROM ip_vitals v LEFT JOIN usermaster u ON u.us_code = v.us_code " &
                "WHERE v.ip_no = @ipNo ORDER BY v.vtd_date DESC, v.vt_slno DESC LIMIT @count",
                New NpgsqlParameter("ipNo", ipNo), New NpgsqlParameter("count", count))
        End Function

        ''' <summary>
        ''' Adds an entry when slno is "", else updates entry slno. The entry is dated dto.VitalDate
        ''' when dto.haveDate is set; otherwise a new entry is dated now and an updated one keeps its date.
        ''' </summary>
        Public Function SaveNSVitalSigns(ByVal dto As VitalsDto, ByVal slno As String, ByVal callFrom As String) As Boolean
            ' Stays DBNull for an update without a chosen date, so COALESCE in the UPDATE keeps
            ' the stored vtd_date.
            Dim vitalDate As Object = DBNull.Value
            If dto.haveDate Then
                vitalDate = dto.VitalDate
            ElseIf slno = "" Then
                vitalDate = Date.Now
            End If
            ' Val("") is 0, so a new entry gets slno 0, which the INSERT never references. vtdDate
            ' is typed Timestamp explicitly because its value may be DBNull, which carries no
            ' type. Measures of 0 are written as 0, not NULL.
            Dim parameters() As NpgsqlParameter = {
                New NpgsqlParameter("slno", CInt(Val(slno))), New NpgsqlParameter("vtdDate", NpgsqlTypes.NpgsqlDbType.Timestamp) With {.Value = vitalDate},
                New NpgsqlParameter("ipNo", dto.IpNo), New NpgsqlParameter("usCode", dto.UserCode), New NpgsqlParameter("hoCode", dto.MultiHospitalCode),
                New NpgsqlParameter("doCode", dto.DoCode), New NpgsqlParameter("dataFrom", dto.DataFrom), New NpgsqlParameter("callFrom", callFrom),
                New NpgsqlParameter("temperature", dto.Temperature), New NpgsqlParameter("pulse", dto.Pulse), New NpgsqlParameter("respiration", dto.Respiration),
                New NpgsqlParameter("sbp", dto.SBP), New NpgsqlParameter("dbp", dto.DBP), New NpgsqlParameter("spo2", dto.SPO2),
                New NpgsqlParameter("weight", dto.Weight), New NpgsqlParameter("height", dto.Height), New NpgsqlParameter("bmi", dto.BMI),
                New NpgsqlParameter("fio2", dto.FiO2), New NpgsqlParameter("etco2", dto.ETCO2), New NpgsqlParameter("pco2", dto.PCO2),
                New NpgsqlParameter("hco3", dto.HCO3), New NpgsqlParameter("cvp", dto.CVP), New NpgsqlParameter("ph", dto.pH),
                New NpgsqlParameter("fhs", dto.FHS), New NpgsqlParameter("hc", dto.HeadCircumference), New NpgsqlParameter("apgarScore", dto.ApgarScore),
                New NpgsqlParameter("abdomGirth", dto.AbdominalGirth), New NpgsqlParameter("pao2", dto.PaO2), New NpgsqlParameter("gscScore", dto.GSCscore),
                New NpgsqlParameter("bowelWash", dto.BowelWash)}
            Dim sql As String
            ' An empty slno selects the INSERT. vt_slno is not in the column list, so its value
            ' comes from the table.
            If slno = "" Then
                sql = "INSERT INTO ip_vitals (vtd_date, ip_no, us_code, ho_code, do_code, data_from, call_from, temperature, pulse, respiration, sbp, dbp, " &
                    "spo2, weight, height, bmi, fio2, etco2, pco2, hco3, cvp, ph, fhs, hc, apgar_score, abdomgirth, pao2, gscscore, bowelwash) " &
                    "VALUES (@vtdDate, @ipNo, @usCode, @hoCode, @doCode, @dataFrom, @callFrom, @temperature, @pulse, @respiration, @sbp, @dbp, " &
                    "@spo2, @weight, @height, @bmi, @fio2, @etco2, @pco2, @hco3, @cvp, @ph, @fhs, @hc, @apgarScore, @abdomGirth, @pao2, @gscScore, @bowelWash)"
            Else
                ' Overwrites every measure and the user, hospital and doctor codes with the dto's
                ' values, so the caller must pass the whole entry, not just the changed fields.
                ' ip_no is never changed. vtd_date changes only when @vtdDate is not NULL.
                sql = "UPDATE ip_vitals SET vtd_date = COALESCE(@vtdDate, vtd_date), us_code = @usCode, ho_code = @hoCode, do_code = @doCode, " &
                    "data_from = @dataFrom, call_from = @callFrom, temperature = @temperature, pulse = @pulse, respiration = @respiration, sbp = @sbp, " &
                    "dbp = @dbp, spo2 = @spo2, weight = @weight, height = @height, bmi = @bmi, fio2 = @fio2, etco2 = @etco2, pco2 = @pco2, hco3 = @hco3, " &
                    "cvp = @cvp, ph = @ph, fhs = @fhs, hc = @hc, apgar_score = @apgarScore, abdomgirth = @abdomGirth, pao2 = @pao2, gscscore = @gscScore, " &
                    "bowelwash = @bowelWash WHERE vt_slno = @slno"
            End If
            ' Succeeds only when exactly one row is written; an update naming an unknown slno
            ' affects 0 rows and returns False.
            Return _db.ExecuteNonQuery(sql, parameters) = 1
        End Function

    End Class
End Namespace
