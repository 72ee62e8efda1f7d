Namespace Cylaza.Mediware.CAS.Domain
    Public Class IpDischargeBillBLL
        '******* THE PATIENT'S LATEST ADMISSION IN THE HOSPITAL ("" WHEN NONE)
        Public Function FindInPatientNo(ByVal ptNo As String, ByVal hoCode As String) As String
            ' Sorting by ipd_date descending with LIMIT 1 keeps only the newest admission, whether
            ' or not it has been discharged.
            Dim dt As DataTable = SqlHelper.GetDataTable("SELECT ip_no FROM admission WHERE pt_no = @p0 AND ho_code = @p1 ORDER BY ipd_date DESC LIMIT 1", ptNo, hoCode)
            Return IIf(dt.Rows.Count > 0, dt.Rows(0)(0), "")
        End Function

        '******* THE ADMISSION ONCE DISCHARGED, WITH ITS DISCHARGE BILL NUMBER (DMC_SLNO) WHEN BILLED
        Public Function GET_IPADMISDATA(ByVal ipNo As String, ByVal hoCode As String) As DataTable
            ' The LEFT JOINs keep the row when the doctor, room category or bill is missing, so
            ' dmc_slno stays NULL for an unbilled admission; the ipd_disc filter returns no row
            ' while the patient is still admitted; age is whole years from birth to the admission
            ' date.
            Return SqlHelper.GetDataTable("SELECT b.dmc_slno, p.salutn, p.ptc_ptname, p.ptc_loadd1, p.ptc_loadd2, p.ptc_loadd3, p.ptc_loadd4, date_part('year', age(a.ipd_date, p.ptd_dob)) AS age, " &
                                          "a.bedno, d.docname, r.rmcatg, a.rc_code, a.rt_code, a.ipd_date, a.ipd_disc, a.sc_code, a.pk_code FROM admission a JOIN patient p ON p.pt_no = a.pt_no " &
                                          "LEFT JOIN doctor d ON d.doc_code = a.doc_code LEFT JOIN room_category r ON r.rc_code = a.rc_code LEFT JOIN discharge_bill b ON b.ip_no = a.ip_no " &
                                          "WHERE a.ip_no = @p0 AND a.ho_code = @p1 AND a.ipd_disc IS NOT NULL", ipNo, hoCode)
        End Function

        '******* THE ADMISSION'S SAVED PACKAGES, IN LIST ORDER ("" FOR ANY PATIENT OR PACKAGE)
        Public Function GetPatientPackageDetails(ByVal ipNo As String, ByVal ptNo As String, ByVal pkCode As String, ByVal hoCode As String) As DataTable
            ' Dates come back as DD/MM/YYYY text, and ordering by slno gives the rows in the order
            ' SavePatientPackageDetails numbered them; ipNo always filters, while an empty or
            ' Nothing ptNo or pkCode matches any.
            Return SqlHelper.GetDataTable("SELECT pp.slno, pp.pk_code, k.pkc_desc, pp.pkn_amount AS amount, to_char(pp.ptd_stdate, 'DD/MM/YYYY') AS stdate, pp.pkn_duration AS duration, " &
                                          "to_char(pp.ptd_enddate, 'DD/MM/YYYY') AS enddate, pp.pkn_actamount AS actualamount, pp.pkn_discountper AS discountper FROM patient_package pp " &
                                          "JOIN package k ON k.pk_code = pp.pk_code WHERE pp.ip_no = @p0 AND (@p1 = '' OR pp.pt_no = @p1) AND (@p2 = '' OR pp.pk_code = @p2) ORDER BY pp.slno", ipNo, ptNo, pkCode)
        End Function

        '******* AMOUNTS OF THE ADMISSION'S BILL ITEMS, BY THE PACKAGE THEY ARE MAPPED TO
        Public Function GetPackageBillingAmountDetails(ByVal ipNo As String, ByVal pkCode As String) As DataTable
            ' Only bill items mapped to a package are summed, one row per package code; a package
            ' with no mapped items gives no row rather than a zero.
            Return SqlHelper.GetDataTable("SELECT pk_code, sum(itn_amount) AS amount FROM bill_item WHERE ip_no = @p0 AND pk_code IS NOT NULL AND (@p1 = '' OR pk_code = @p1) GROUP BY pk_code", ipNo, pkCode)
        End Function

        '******* REPLACES THE ADMISSION'S SAVED PACKAGES WITH THE LIST: "True", ELSE THE ERROR
        Public Function SavePatientPackageDetails(ByVal packages As List(Of Cylaza.Mediware.CAS.Core.PatientPackageDto), ByVal ipNo As String) As String
            ' Any exception, including a failed insert, is caught and its message returned instead
            ' of being thrown.
            Try
                ' The delete and every insert run on this connection while its transaction is
                ' open, so the list is replaced whole; leaving Using before Commit disposes the
                ' transaction, which rolls it back.
                Using con = SqlHelper.OpenConnection(), tran = con.BeginTransaction()
                    ' Deleting every saved row first means an empty list leaves the admission with
                    ' no packages at all.
                    SqlHelper.CreateCommand(con, "DELETE FROM patient_package WHERE ip_no = @p0", ipNo).ExecuteNonQuery()
                    ' slno is written as i + 1, so rows are renumbered 1, 2, 3 in list order
                    ' whatever numbers they had before; deleting the first of three and saving
                    ' numbers the other two 1 and 2.
                    For i As Integer = 0 To packages.Count - 1
                        With packages(i)
                            ' Values bind by position: @p0 is ipNo, @p1 the serial number, then
                            ' the entry's fields in column order; a Nothing code or number is sent
                            ' as an empty string by CreateCommand.
                            SqlHelper.CreateCommand(con, "INSERT INTO patient_package (ip_no, slno, pk_code, pt_no, ptd_stdate, pkn_duration, ptd_enddate, pkn_amount, pkn_actamount, pkn_discountper) " &
                                                    "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", ipNo, i + 1, .Pkcode, .Ptno, .StartDate, .Duration, .EndDate, .PknAmount, .ActPknAmount, .DiscountPer).ExecuteNonQuery()
                        End With
                    Next
                    tran.Commit()
                End Using
                ' Callers receive the text "True" on success, not a Boolean, and any other text is
                ' an error message.
                Return "True"
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function
    End Class
End Namespace
