Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.Services
Imports System.Web

Partial Class IP_PackageSelection
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper for the page: it runs client scripts, writes to the log file and converts
    ''' dates to and from "dd/MM/yyyy" strings.
    ''' </summary>
    Dim _genFun As New GenFunction
    ''' <summary>
    ''' Holds the hospital's decimal places only while the first request runs, because a page field
    ''' does not survive a postback. hidDecimal carries the same value into later postbacks, and
    ''' every FormatNumber call reads it from there.
    ''' </summary>
    Dim decCount As Integer
    ''' <summary>
    ''' Used only by Page_Load to read the in-patient package parameters for the current HoCode.
    ''' </summary>
    Private _ApproximateBLL As New Cylaza.Mediware.CAS.Domain.ApproximateBLL
    ''' <summary>
    ''' On the first request, stores the decimal precision and the package parameters in hidden
    ''' fields, so that later postbacks and client script can read them without another lookup. It
    ''' can then load a patient passed in the query string. EditDelRights runs on every request,
    ''' postbacks included.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If IsPostBack = False Then
                txtPatientID.Focus()
                Dim objHospitalDto As New HospitalDto
                Dim objhospitalBLL As New Cylaza.Mediware.CAS.Domain.HospitalBLL
                Dim objcriteria As New Criteria
                ' Takes the first hospital record returned for an empty criteria. If no row comes
                ' back, the indexer throws and the catch below logs the error, which leaves every
                ' hidden field after this point unset.
                objHospitalDto = objhospitalBLL.Retrieve(objcriteria)(0)
                decCount = Convert.ToInt32(objHospitalDto.HospitalDecimal)
                hidDecimal.Value = decCount
                Dim dtParam As New DataTable
                ' The Session("HoCode") value is needed here and by most later lookups. If it is
                ' missing, ToString throws and the error is only logged.
                dtParam = _ApproximateBLL.GetIPParamDetails(Session("HoCode").ToString)
                If dtParam.Rows.Count > 0 Then
                    ' A null package mode defaults to "O". Only mode "N" turns on the
                    ' position-based second and third package discounts in btAddPack_ServerClick
                    ' and RecalculationPackageAmount.
                    hidPackageMode.Value = IIf(IsDBNull(dtParam.Rows(0)("Ipc_Packagemode")), "O", dtParam.Rows(0)("Ipc_Packagemode"))
                    ' Null discount percentages default to 0. Every discount branch requires
                    ' Val(...) > 0, so a 0 here switches that discount off.
                    hidSecPackDiscount.Value = IIf(IsDBNull(dtParam.Rows(0)("Ipn_Secpackdiscount")), 0, dtParam.Rows(0)("Ipn_Secpackdiscount"))
                    hidThdPackDiscount.Value = IIf(IsDBNull(dtParam.Rows(0)("Ipn_Thdpackdiscount")), 0, dtParam.Rows(0)("Ipn_Thdpackdiscount"))
                End If

                '*******PATIENT QUICK SEARCH ****
                If Request("Pt_No") <> "" Then
                    ' A Pt_No in the query string runs the same path as the search button, so the
                    ' page opens with that patient already loaded.
                    txtPatientID.Value = Request("Pt_No")
                    btnPatientSearch_Click(sender, e)
                End If

                ' In mode "O" the trPack row is hidden. This check runs on the first request only.
                If hidPackageMode.Value = "O" Then
                    trPack.Visible = False
                End If
                '******TO SHOW PACKAGE ENDDATE *******
                If Request("ShowDuration") = "Y" Then
                    ' The flag is set only when ShowDuration=Y; otherwise the hidden field keeps
                    ' its markup value.
                    hidShowPakageDuration.Value = "Y"
                End If
            End If
            ' Runs outside the IsPostBack check, so hidEditright is recomputed on every request.
            EditDelRights()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#Region "PATIENT SEARCH"
    ''' <summary>
    ''' Checks that an ID was entered, normalizes it, and confirms the patient exists before
    ''' LoadPatientInfo fills the form. Each failure shows a warning and exits without loading
    ''' anything.
    ''' </summary>
    Protected Sub btnPatientSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPatientSearch.Click
        Dim _regValid As New Cylaza.Mediware.CAS.Domain.RegistrationBLL
        Dim CheckPatient As String
        Dim admissionBLL As New Cylaza.Mediware.CAS.Domain.IPAdmissionBLL
        If txtPatientID.Value = "" Then
            _genFun.RunScript(Me, "ShowError('Warning','Please enter Patient ID');", False)
            txtPatientID.Focus()
            txtPatientID.Value = ""
            Exit Sub
        End If
        Dim StrPatientno As String = txtPatientID.Value
        ' The converted number is written back to the textbox, because CheckValidOpNumber,
        ' LoadPatientInfo and btSave_Click all read txtPatientID.Value rather than this variable.
        StrPatientno = New Cylaza.Mediware.CAS.Domain.PatientBLL().PatientNumberConvert(StrPatientno.Trim())
        txtPatientID.Value = StrPatientno
        CheckPatient = ""
        CheckPatient = _regValid.CheckValidOpNumber(txtPatientID.Value)
        ' The validator returns a string, and either "False" or "0" counts as not found. ClearData
        ' then also empties the package repeater.
        If CheckPatient = "False" Or CheckPatient = "0" Then
            _genFun.RunScript(Me, "ShowError('Warning','No such patient is available');", False)
            txtPatientID.Focus()
            txtPatientID.Value = ""
            ClearData()
            Exit Sub
        End If
        LoadPatientInfo()
    End Sub
    ''' <summary>
    ''' Loads one admission and continues only when an admission row exists and its DMC_SLNO is
    ''' null. Otherwise it shows "Patient not discharged" or "Patient already billed" and clears the
    ''' form. On success it fills the patient fields, prefills the package entry fields from the
    ''' admission's package when none is saved yet, and binds the saved package list.
    ''' </summary>
    Sub LoadPatientInfo()
        Try
            Dim _dt As New DataTable
            Dim IpdischargeBO As New Cylaza.Mediware.CAS.Domain.IpDischargeBillBLL
            Dim billBLL As New Cylaza.Mediware.CAS.Domain.BillingBLL
            Dim PatientId As String = txtPatientID.Value
            Dim dtAdmission As New DataTable
            Dim CheckPatient As String
            ' CheckBlockPatient has already shown its message and cleared the form when it returns
            ' False, so this method only has to stop.
            If CheckBlockPatient(PatientId) = False Then
                Exit Sub
            End If
            CheckPatient = billBLL.CheckPatientAdmittedStatus(PatientId)
            If (CheckPatient <> "N") Then
            End If

            ' The IP number is looked up from the patient number and HoCode. hidIpno is the key
            ' that BindPackage, the delete-mapping check and btSave_Click all use.
            hidIpno.Value = IpdischargeBO.FindInPatientNo(PatientId, Session("HoCode").ToString)
            txtIpno.Value = hidIpno.Value
            ' An empty result leads to the "Patient not discharged" branch at the end of this
            ' method.
            dtAdmission = IpdischargeBO.GET_IPADMISDATA(hidIpno.Value, Session("HoCode").ToString)
            If dtAdmission.Rows.Count > 0 Then
                ' A non-null DMC_SLNO sends the patient to the "already billed" branch, so only
                ' unbilled admissions can have their packages edited.
                If IsDBNull(dtAdmission.Rows(0)("DMC_SLNO")) Then
                    txtSalutation.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Salutn").ToString), "", dtAdmission.Rows(0)("Salutn").ToString)

                    ' ProperCase capitalizes each word; for example "ABC DEF" becomes "Abc Def".
                    txtName.Value = StrConv(dtAdmission.Rows(0)("Ptc_Ptname").ToString, VbStrConv.ProperCase)

                    txtAddress1.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Ptc_Loadd1").ToString), "", dtAdmission.Rows(0)("Ptc_Loadd1").ToString)

                    txtAddress2.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Ptc_Loadd2").ToString), "", dtAdmission.Rows(0)("Ptc_Loadd2").ToString)

                    txtAddress3.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Ptc_Loadd3").ToString), "", dtAdmission.Rows(0)("Ptc_Loadd3").ToString)

                    txtAddress4.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Ptc_Loadd4").ToString), "", dtAdmission.Rows(0)("Ptc_Loadd4").ToString)

                    txtAge.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Age").ToString), "", dtAdmission.Rows(0)("Age").ToString)

                    txtBed.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Bedno").ToString), "", dtAdmission.Rows(0)("Bedno").ToString)

                    txtDocAdmitted.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Docname").ToString), "", dtAdmission.Rows(0)("Docname").ToString)

                    txtRoomCategory.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Rmcatg").ToString), "", dtAdmission.Rows(0)("Rmcatg").ToString)

                    ' The room codes are kept in hidden fields. hidRtcode filters the package
                    ' master lookup below and is the RtCode the client sends to GetPackage.
                    hidRccode.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Rc_Code").ToString), "", dtAdmission.Rows(0)("Rc_Code").ToString)

                    hidRtcode.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Rt_Code").ToString), "", dtAdmission.Rows(0)("Rt_Code").ToString)

                    ' An empty admission date leaves the field blank instead of being formatted.
                    ' btAddPack_ServerClick later converts this field for its start-date check.
                    If dtAdmission.Rows(0)("Ipd_Date").ToString = "" Then
                        txtAdmissionDate.Value = ""
                    Else
                        txtAdmissionDate.Value = _genFun.GetDateString(dtAdmission.Rows(0)("Ipd_Date"), "dd/MM/yyyy")
                    End If

                    ' The discharge date is stored in a hidden field in the same "dd/MM/yyyy" form
                    ' and is read back in btAddPack_ServerClick.
                    If dtAdmission.Rows(0)("Ipd_Disc").ToString = "" Then
                        hidDisdate.Value = ""
                    Else
                        hidDisdate.Value = _genFun.GetDateString(dtAdmission.Rows(0)("Ipd_Disc"), "dd/MM/yyyy")
                    End If
                    hidSccode.Value = IIf(IsDBNull(dtAdmission.Rows(0)("Sc_Code")), "", dtAdmission.Rows(0)("Sc_Code"))
                    Dim ObjIpBill As New Cylaza.Mediware.CAS.Domain.IpDischargeBillBLL
                    Dim objIPBLL As New Cylaza.Mediware.CAS.Domain.IPAdmissionBLL

                    '************ GET PACKAGE DETAILS ********
                    Dim dtPackage As New DataTable

                    ' Reads any package already saved for this IP number with the admission's
                    ' package code.
                    dtPackage = ObjIpBill.GetPatientPackageDetails(hidIpno.Value, "", dtAdmission.Rows(0)("Pk_Code").ToString, "")

                    '********* GET OP PACKAGE DETAILS FROM QPK_PACKAGE0P FOR COPYING TO PAKAGE MASTER
                    If dtPackage.Rows.Count = 0 And dtAdmission.Rows(0)("Pk_Code").ToString <> "" Then
                        dtPackage.Clear()
                        dtPackage = objIPBLL.GetDatatableForPackage("", dtAdmission.Rows(0)("Pk_Code").ToString, "", hidRtcode.Value, "")
                        txtPackName.Value = IIf(IsDBNull(dtPackage.Rows(0)("Pkc_Desc").ToString), "", dtPackage.Rows(0)("Pkc_Desc").ToString)
                        hidPkcode.Value = IIf(IsDBNull(dtPackage.Rows(0)("Pk_Code").ToString), "", dtPackage.Rows(0)("Pk_Code").ToString)
                        txtAmount.Value = IIf(IsDBNull(dtPackage.Rows(0)("Amount").ToString), 0, Val(dtPackage.Rows(0)("Amount").ToString))
                        txtPackAmount.Value = IIf(IsDBNull(dtPackage.Rows(0)("PackAmount").ToString), 0, Val(dtPackage.Rows(0)("PackAmount").ToString))

                    End If


                    '************ GET PACKAGE START DATE DETAILS ********
                    If hidPkcode.Value.Trim <> "" Then
                        txtStdate.Value = _genFun.GetDateString(dtAdmission.Rows(0)("Ipd_Date"), "dd/MM/yyyy")
                        txtEndDate.Value = _genFun.GetDateString(dtAdmission.Rows(0)("ipd_disc"), "dd/MM/yyyy")
                        Dim Stdate As Date
                        Dim Enddate As Date
                        _genFun.ConvertToDate(txtStdate.Value, Stdate, "dd/MM/yyyy")
                        _genFun.ConvertToDate(txtEndDate.Value, Enddate, "dd/MM/yyyy")
                        txtDuration.Value = DateDiff(DateInterval.Day, Stdate, Enddate, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1
                    End If

                    ' Lists every package saved for this IP number, independent of the prefill
                    ' above.
                    BindPackage()
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Patient already billed');", False)
                    ClearData()
                    txtPatientID.Focus()
                    Exit Sub
                End If
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Patient not discharged');", False)
                ClearData()
                txtPatientID.Focus()
                Exit Sub
            End If


        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region
#Region "GETPAKAGEBILL"
    ''' <summary>
    ''' Reloads the repeater from the packages stored for hidIpno. When the query returns no rows,
    ''' DataBind is not called, so the repeater keeps whatever items it already held.
    ''' </summary>
    Sub BindPackage()
        Try
            Dim dtPackage As New DataTable
            Dim ObjIpBill As New Cylaza.Mediware.CAS.Domain.IpDischargeBillBLL
            dtPackage.Clear()
            dtPackage = ObjIpBill.GetPatientPackageDetails(hidIpno.Value, "", "", "")
            If dtPackage.Rows.Count > 0 Then
                rptPackage.DataSource = dtPackage
                rptPackage.DataBind()
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region
#Region "To check whether te Patient is blocked"
    ''' <summary>
    ''' Returns False and clears the form when the patient has a non-empty DESCR message. It returns
    ''' True when there is no row or the message is empty. It also returns False on any exception,
    ''' so a failed lookup stops the patient load.
    ''' </summary>
    Private Function CheckBlockPatient(ByVal PatientNo As String) As Boolean
        Dim objlinkBLL As New Cylaza.Mediware.CAS.Domain.MRDPatientLinkingBLL
        Dim dtPatientMsg As New DataTable
        Dim strPatientMessage As String = ""
        Try
            dtPatientMsg = objlinkBLL.CheckPatientMessage(PatientNo)
            If dtPatientMsg.Rows.Count > 0 Then
                strPatientMessage = dtPatientMsg.Rows(0)("DESCR").ToString
                If strPatientMessage <> "" Then
                    ' The stored message is JavaScript-encoded before it goes into the
                    ' single-quoted script argument.
                    _genFun.RunScript(Me, "ShowError('Warning() ','" & HttpUtility.JavaScriptStringEncode(strPatientMessage) & "');", False)
                    txtPatientID.Value = ""
                    txtPatientID.Focus()
                    ClearData()
                    Return False
                Else
                    Return True
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Resets the patient and package-entry fields and empties the repeater. txtPackAmount,
    ''' txtDiscountPer, hidEdit, hidDisdate and the room and scheme hidden fields are left as they
    ''' are.
    ''' </summary>
    Sub ClearData()
        Try
            txtPatientID.Value = ""
            txtPackName.Value = ""

            txtAddress1.Value = ""
            txtAddress2.Value = ""
            txtAddress3.Value = ""
            txtAddress4.Value = ""
            txtName.Value = ""
            txtAdmissionDate.Value = ""
            txtAge.Value = ""
            txtBed.Value = ""
            txtDocAdmitted.Value = ""
            txtStdate.Value = ""
            txtEndDate.Value = ""
            txtDuration.Value = ""
            txtIpno.Value = ""
            txtAmount.Value = ""
            txtRoomCategory.Value = ""
            txtSalutation.Value = ""

            hidIpno.Value = ""

            hidPkcode.Value = ""


            ' Binding Nothing removes every repeater item, and the repeater items are the only
            ' place the working package list is kept between postbacks.
            rptPackage.DataSource = Nothing
            rptPackage.DataBind()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#Region "GET ENDDATE WITH ADDING STDATE +DURATION"
    ''' <summary>
    ''' Page method that returns "dd/MM/yyyy" start plus Duration minus one day, so both ends count.
    ''' For example, a start on the 10th with duration 3 ends on the 12th. An unparseable start
    ''' returns "N". A missing key throws, is logged, and the method returns Nothing. A non-numeric
    ''' duration becomes 0, which gives the day before the start.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function GetEndDate(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim _genFn As New GenFunction
        Dim dict As New Dictionary(Of String, String)

        Try
            Dim stdate As Date
            Dim ToDate As Date
            Dim duration As Integer
            Dim strStdate As String = paramData("StDate")
            duration = Val(paramData("Duration"))
            If _genFn.ConvertToDate(strStdate, stdate, "dd/MM/yyyy") Then
                ToDate = stdate.AddDays(duration - 1)
                dict.Add("Enddate", _genFn.GetDateString(ToDate, "dd/MM/yyyy"))
            Else
                dict.Add("Enddate", "N")
            End If
            Return dict
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try
    End Function
#End Region
#Region "GET PACKAGE BY CODE OR NAME FOR THE ROOM TYPE"
    ''' <summary>
    ''' Page method that resolves the text the user typed to one package for room type RtCode. It
    ''' returns the code, description, Amount and PackAmount of the first row found, or Pkcode "N"
    ''' when neither lookup matches.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function GetPackage(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim objIPBLL As New Cylaza.Mediware.CAS.Domain.IPAdmissionBLL
        Dim dict As New Dictionary(Of String, String)
        ' The first attempt passes the trimmed input as the package code argument.
        Dim dtPackage As DataTable = objIPBLL.GetDatatableForPackage("", paramData("Package").Trim, "", paramData("RtCode"), "")
        If dtPackage.Rows.Count = 0 Then
            ' Only when that finds nothing is the same text passed in the other argument position.
            dtPackage = objIPBLL.GetDatatableForPackage(paramData("Package").Trim, "", "", paramData("RtCode"), "")
        End If
        If dtPackage.Rows.Count = 0 Then
            dict.Add("Pkcode", "N")
        Else
            ' Only the first matching row is returned, even when several rows match.
            dict.Add("Pkcode", dtPackage.Rows(0)("Pk_Code"))
            dict.Add("PackName", dtPackage.Rows(0)("Pkc_Desc"))
            dict.Add("Amount", dtPackage.Rows(0)("Amount"))
            dict.Add("PackAmount", dtPackage.Rows(0)("PackAmount"))
        End If
        Return dict
    End Function
#End Region
    ''' <summary>
    ''' Registers a script block under a key built from the current second and a Rnd value, so that
    ''' two registrations in the same request are unlikely to share a key. With addScriptTag set,
    ''' the script is wrapped in jQuery's document-ready handler.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)
    End Sub
    ''' <summary>
    ''' Clears the whole form, including the repeater, through ClearData.
    ''' </summary>
    Protected Sub btClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btClear.Click
        Try
            ClearData()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#Region "ADD MULTIPLE PACKAGES"
    ''' <summary>
    ''' Validates the entry fields and recomputes the end date from start and duration. It then
    ''' rebuilds the package table from the repeater's hidden fields and either replaces the row
    ''' being edited or appends a new row. It reapplies the position discounts, rebinds, and clears
    ''' the entry fields. Nothing is stored until btSave_Click runs.
    ''' </summary>
    Protected Sub btAddPack_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btAddPack.ServerClick
        Try
            Dim pkgRow As DataRow
            ' Both fields are required because hidPkcode is set only by a package lookup or an
            ' Edit command. A typed name alone has no code.
            If txtPackName.Value.Trim = "" Or hidPkcode.Value.Trim = "" Then
                setalert("Enter package details.")
                txtPackName.Focus()
                Exit Sub
            End If
            Dim admissionDate As Date
            Dim disDate As Date
            _genFun.ConvertToDate(txtAdmissionDate.Value, admissionDate, "dd/MM/yyyy")
            _genFun.ConvertToDate(hidDisdate.Value, disDate, "dd/MM/yyyy")
            If txtStdate.Value = "" Then
                setalert("Enter package start date.")
                txtStdate.Focus()
                Exit Sub
            ElseIf txtEndDate.Value = "" Or txtDuration.Value = "" Then
                setalert("Enter package duration.")
                txtDuration.Focus()
                Exit Sub
            End If

            Dim Stdate As Date
            Dim EndDate As Date
            '********** GET END DATE WITH STDATE AND DURATION ******
            _genFun.ConvertToDate(txtStdate.Value, Stdate, "dd/MM/yyyy")
            Dim duration As Integer = Val(txtDuration.Value)
            ' The end date is always recomputed here, which overrides any end date the user typed.
            ' Duration 1 gives the start day itself; a non-numeric duration gives 0, which is the
            ' day before the start.
            EndDate = Stdate.AddDays(duration - 1)
            txtEndDate.Value = _genFun.GetDateString(EndDate, "dd/MM/yyyy")
            '******* CONVERT END DATE
            _genFun.ConvertToDate(txtEndDate.Value, EndDate, "dd/MM/yyyy")
            ' Only the lower bound is checked: the start may not fall before the admission date.
            If Stdate.Date < admissionDate.Date Then
                setalert("Package start date cannot be less than admission date.")
                txtStdate.Focus()
                Exit Sub
            End If
            Dim dtPackage As New DataTable
            dtPackage.Columns.Add("Slno")
            dtPackage.Columns.Add("Pk_Code")
            dtPackage.Columns.Add("Pkc_Desc")
            dtPackage.Columns.Add("Amount")
            dtPackage.Columns.Add("Stdate")
            dtPackage.Columns.Add("Duration")
            dtPackage.Columns.Add("EndDate")
            dtPackage.Columns.Add("Actualamount")
            dtPackage.Columns.Add("DiscountPer")
            ' The primary key on Pk_Code makes a second row with the same code throw a
            ' ConstraintException on Rows.Add. The catch below turns that into "Package
            ' duplicated" and leaves the repeater unchanged.
            dtPackage.PrimaryKey = New DataColumn() {dtPackage.Columns("Pk_Code")}

            '*   CHECKS FOR UNIQUE PACKAGE CODE
            '*** POPULATE DTPACKAGE TABLE WITH DATA FROM PACKAGE REPEATER

            For slno As Integer = 0 To rptPackage.Items.Count - 1
                Dim row = rptPackage.Items(slno)
                ' In edit mode, the row whose code equals hidPkcode takes the entry-field values
                ' in its original position, and every other row is copied unchanged from its
                ' hidden fields.
                If hidEdit.Value = "Y" Then
                    '*** First Time If You Edit a Particular Package Then It Will Not Check With Other Rows And Other Rows Entered in Datatable**!!
                    If CType(row.FindControl("hidPkcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = hidPkcode.Value Then
                        pkgRow = dtPackage.NewRow

                        pkgRow("Slno") = slno + 1
                        pkgRow("Pk_Code") = hidPkcode.Value
                        pkgRow("Pkc_Desc") = txtPackName.Value
                        ' Formats to the hospital's decimals without digit grouping; for example,
                        ' 1234.5 with 2 decimals becomes "1234.50".
                        pkgRow("Amount") = FormatNumber(Val(txtAmount.Value), hidDecimal.Value, GroupDigits:=TriState.False)

                        pkgRow("Stdate") = txtStdate.Value
                        pkgRow("Duration") = txtDuration.Value
                        pkgRow("EndDate") = txtEndDate.Value
                        pkgRow("Actualamount") = txtPackAmount.Value
                        pkgRow("DiscountPer") = txtDiscountPer.Value

                        dtPackage.Rows.Add(pkgRow)

                    Else
                        pkgRow = dtPackage.NewRow

                        pkgRow("Slno") = slno + 1
                        pkgRow("Pk_Code") = CType(row.FindControl("hidPkcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        pkgRow("Pkc_Desc") = CType(row.FindControl("hidPkcDesc"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        pkgRow("Amount") = FormatNumber(Val(CType(row.FindControl("hidAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value), hidDecimal.Value, GroupDigits:=TriState.False)

                        pkgRow("Stdate") = CType(row.FindControl("hidStdate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        pkgRow("Duration") = CType(row.FindControl("hidDuration"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        pkgRow("EndDate") = CType(row.FindControl("hidEnddate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        pkgRow("Actualamount") = CType(row.FindControl("hidActualAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                        pkgRow("DiscountPer") = CType(row.FindControl("hidDiscountPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                        dtPackage.Rows.Add(pkgRow)
                    End If
                Else
                    pkgRow = dtPackage.NewRow

                    pkgRow("Slno") = slno + 1
                    pkgRow("Pk_Code") = CType(row.FindControl("hidPkcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    pkgRow("Pkc_Desc") = CType(row.FindControl("hidPkcDesc"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    pkgRow("Amount") = FormatNumber(Val(CType(row.FindControl("hidAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value), hidDecimal.Value, GroupDigits:=TriState.False)

                    pkgRow("Stdate") = CType(row.FindControl("hidStdate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    pkgRow("Duration") = CType(row.FindControl("hidDuration"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                    pkgRow("EndDate") = CType(row.FindControl("hidEnddate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    pkgRow("Actualamount") = CType(row.FindControl("hidActualAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    pkgRow("DiscountPer") = CType(row.FindControl("hidDiscountPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                    dtPackage.Rows.Add(pkgRow)
                End If

            Next

            ' A new row is appended only outside edit mode. Its Slno is provisional, because
            ' RecalculationPackageAmount renumbers every row.
            If hidEdit.Value = "" Then
                pkgRow = dtPackage.NewRow
                pkgRow("Slno") = rptPackage.Items.Count + 1
                pkgRow("Pk_Code") = hidPkcode.Value
                pkgRow("Pkc_Desc") = txtPackName.Value

                ' In mode "N", the second package (one existing item) or the third (two existing
                ' items) starts from PackAmount minus txtDiscountPer percent; for example, 10000
                ' at 10 gives 9000. RecalculationPackageAmount then overwrites these values using
                ' the configured percentages.
                If hidPackageMode.Value = "N" Then
                    If (rptPackage.Items.Count = 1 And Val(hidSecPackDiscount.Value) > 0) Then
                        pkgRow("Amount") = FormatNumber(Val(txtPackAmount.Value) - (Val(txtPackAmount.Value) * (Val(txtDiscountPer.Value) / 100)), hidDecimal.Value, GroupDigits:=TriState.False)

                    ElseIf (rptPackage.Items.Count = 2 And Val(hidThdPackDiscount.Value) > 0) Then
                        pkgRow("Amount") = FormatNumber(Val(txtPackAmount.Value) - (Val(txtPackAmount.Value) * (Val(txtDiscountPer.Value) / 100)), hidDecimal.Value, GroupDigits:=TriState.False)

                    Else
                        pkgRow("Amount") = FormatNumber(Val(txtAmount.Value), hidDecimal.Value, GroupDigits:=TriState.False)


                    End If

                Else
                    pkgRow("Amount") = FormatNumber(Val(txtAmount.Value), hidDecimal.Value, GroupDigits:=TriState.False)

                End If
                pkgRow("Stdate") = txtStdate.Value
                pkgRow("Duration") = txtDuration.Value
                pkgRow("EndDate") = txtEndDate.Value
                pkgRow("Actualamount") = txtPackAmount.Value
                pkgRow("DiscountPer") = txtDiscountPer.Value
                dtPackage.Rows.Add(pkgRow)

            End If



            ' Renumbers the rows and applies the discounts by position, so the order of the rows
            ' decides which package is discounted.
            RecalculationPackageAmount(dtPackage)



            rptPackage.DataSource = dtPackage
            rptPackage.DataBind()


            '*** AFTER ADDING THE PACKAGE IN ROWS. YOU CAN CLEAR THE PACKAGE DETAILS TEXTBOXES
            txtPackName.Value = ""
            hidPkcode.Value = ""
            txtAmount.Value = ""
            txtStdate.Value = ""
            txtEndDate.Value = ""
            txtDuration.Value = ""
            hidEdit.Value = ""
            txtPackAmount.Value = ""
            txtDiscountPer.Value = ""

        Catch ex As Exception
            ' Duplicates are recognized by the exception text. CompareMethod.Text makes InStr
            ' case-insensitive, so the match holds even though the message is upper-cased. Any
            ' other error is only logged.
            Dim msg As String = ex.Message

            If InStr(UCase(msg), "Column 'Pk_Code' is constrained to be unique", CompareMethod.Text) > 0 Then
                If InStr(UCase(msg), "Pk_Code", CompareMethod.Text) > 0 Then
                    setalert("Package duplicated... ")
                    Exit Sub
                End If
            Else
                _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End If
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Edit copies the clicked row into the entry fields and sets hidEdit to "Y"; the list itself
    ''' changes only on the next Add. Delete rebuilds the list without the clicked row, unless
    ''' billing details already reference that package code, in which case it warns and leaves the
    ''' list unchanged.
    ''' </summary>
    Protected Sub rptPackage_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles rptPackage.ItemCommand
        Try
            Select Case e.CommandName
                Case "Edit"
                    For i As Integer = 0 To rptPackage.Items.Count - 1
                        With rptPackage
                            ' Rows are matched by package code, which the Pk_Code primary key in
                            ' the add handler keeps unique.
                            If (e.CommandArgument = CType(.Items(i).FindControl("hidPkcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) Then
                                hidPkcode.Value = CType(.Items(i).FindControl("hidPkcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                txtPackName.Value = CType(.Items(i).FindControl("hidPkcdesc"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                txtAmount.Value = FormatNumber(Val(CType(.Items(i).FindControl("hidAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value), hidDecimal.Value, GroupDigits:=TriState.False)
                                txtStdate.Value = CType(.Items(i).FindControl("hidStdate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                txtDuration.Value = CType(.Items(i).FindControl("hidDuration"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                txtEndDate.Value = CType(.Items(i).FindControl("hidEndDate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                txtPackAmount.Value = FormatNumber(Val(CType(.Items(i).FindControl("hidActualAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value), hidDecimal.Value, GroupDigits:=TriState.False)
                                ' The discount percentage is shown with two decimals, independent
                                ' of the hospital precision.
                                txtDiscountPer.Value = FormatNumber(Val(CType(.Items(i).FindControl("hidDiscountPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value), 2)
                                hidEdit.Value = "Y"
                            End If
                        End With
                    Next

                Case "Delete"
                    Dim Slno As Integer = 0
                    Dim dtPackage As New DataTable
                    Dim pkgRow As DataRow
                    dtPackage.Columns.Add("Slno")
                    dtPackage.Columns.Add("Pk_Code")
                    dtPackage.Columns.Add("Pkc_Desc")
                    dtPackage.Columns.Add("Amount")
                    dtPackage.Columns.Add("Stdate")
                    dtPackage.Columns.Add("Duration")
                    dtPackage.Columns.Add("EndDate")
                    dtPackage.Columns.Add("Actualamount")
                    dtPackage.Columns.Add("DiscountPer")

                    For i As Integer = 0 To rptPackage.Items.Count - 1
                        With rptPackage.Items(i)
                            ' Every row except the clicked one is kept. Slno counts only the kept
                            ' rows, and RecalculationPackageAmount renumbers them again anyway.
                            If (e.CommandArgument <> CType(.FindControl("hidPkcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value) Then

                                pkgRow = dtPackage.NewRow

                                pkgRow("Slno") = Slno + 1

                                pkgRow("Pk_Code") = CType(.FindControl("hidPkcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                pkgRow("Pkc_Desc") = CType(.FindControl("hidPkcDesc"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                pkgRow("Amount") = FormatNumber(Val(CType(.FindControl("hidAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value), hidDecimal.Value, GroupDigits:=TriState.False)

                                pkgRow("Stdate") = CType(.FindControl("hidStdate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                pkgRow("Duration") = CType(.FindControl("hidDuration"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                                pkgRow("EndDate") = CType(.FindControl("hidEnddate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                pkgRow("Actualamount") = FormatNumber(Val(CType(.FindControl("hidActualAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value), hidDecimal.Value, GroupDigits:=TriState.False)
                                pkgRow("DiscountPer") = FormatNumber(Val(CType(.FindControl("hidDiscountPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value), 2)

                                dtPackage.Rows.Add(pkgRow)
                                Slno = Slno + 1
                            Else
                                '**** THIS CODE WRITTEN IS TO CHECK IF AN ENTERY IS PRESENT IN PACKAGE MAPPING AND IF IT IS PRESENT THEN A MESSAGE IS SHOWN THAT YOU CNNOT REMOVE PACKAGE ***


                                Dim objIpBill As New Cylaza.Mediware.CAS.Domain.IpDischargeBillBLL

                                Dim dtPackageList As New DataTable

                                ' Mapping is checked against the stored billing details for this
                                ' IP number. Exit Sub returns before the rebind, so the repeater
                                ' still shows the package.
                                dtPackageList = objIpBill.GetPackageBillingAmountDetails(hidIpno.Value, "")

                                If dtPackageList.Rows.Count > 0 Then
                                    For PkRow As Integer = 0 To dtPackageList.Rows.Count - 1
                                        Dim PackCode As String
                                        PackCode = IIf(IsDBNull(dtPackageList.Rows(PkRow)("Pk_Code")), "", dtPackageList.Rows(PkRow)("Pk_Code"))
                                        If PackCode = e.CommandArgument Then
                                            setalert("Cannot remove,Already items are mapped with this package ... ")
                                            Exit Sub

                                        End If
                                    Next
                                End If



                            End If

                        End With
                    Next
                    ' Discounts are recomputed by position. For example, deleting the first
                    ' package moves the old second package to index 0, where it reverts to its
                    ' Actualamount with DiscountPer 0.
                    RecalculationPackageAmount(dtPackage)
                    rptPackage.DataSource = dtPackage
                    rptPackage.DataBind()
            End Select
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    '******************SET ALERT**********
    Function setalert(ByVal msg As String) As Boolean
        ' The message is placed raw inside a single-quoted script argument. Every caller here
        ' passes fixed text without quotes. The method always returns True.
        _genFun.RunScript(Me, "ShowError('Warning','" + msg + "')", True)
        Return True
    End Function
#Region "CLEAR PACKAGE BUTTON SERVERCLICK EVENT"
    ''' <summary>
    ''' Empties only the package entry fields; the repeater list and the patient fields stay as they
    ''' are.
    ''' </summary>
    Protected Sub btClearPack_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btClearPack.ServerClick
        hidPkcode.Value = ""
        txtPackName.Value = ""
        txtAmount.Value = ""
        txtStdate.Value = ""
        txtDuration.Value = ""
        txtEndDate.Value = ""
        txtPackAmount.Value = ""
        txtDiscountPer.Value = ""
    End Sub
#End Region
#Region "SAVE CLICK METHOD"
    ''' <summary>
    ''' Builds one DTO per repeater row from its hidden fields plus the patient and IP numbers, then
    ''' sends the whole list for hidIpno in a single call. Every outcome runs a script that
    ''' re-enables btSave.
    ''' </summary>
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click
        Try
            Dim objIpDischargeBll As New Cylaza.Mediware.CAS.Domain.IpDischargeBillBLL

            Dim objPackageDto As Cylaza.Mediware.CAS.Core.PatientPackageDto

            Dim packCodeList As New List(Of Cylaza.Mediware.CAS.Core.PatientPackageDto)

            Dim Enddate As Date
            Dim Stdate As Date
            ' With an empty repeater, an empty list is still passed to SavePatientPackageDetails.
            If rptPackage.Items.Count > 0 Then
                For slno As Integer = 0 To rptPackage.Items.Count - 1
                    Dim row = rptPackage.Items(slno)
                    objPackageDto = New Cylaza.Mediware.CAS.Core.PatientPackageDto
                    objPackageDto.Pkcode = CType(row.FindControl("hidPkcode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    objPackageDto.Ptno = txtPatientID.Value
                    objPackageDto.Ipno = hidIpno.Value
                    _genFun.ConvertToDate(CType(row.FindControl("hidStdate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, Stdate, "dd/MM/yyyy")
                    objPackageDto.StartDate = Stdate
                    objPackageDto.Duration = CType(row.FindControl("hidDuration"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    _genFun.ConvertToDate(CType(row.FindControl("hidEnddate"), System.Web.UI.HtmlControls.HtmlInputHidden).Value, Enddate, "dd/MM/yyyy")
                    objPackageDto.EndDate = Enddate
                    ' Val turns the formatted strings back into numbers; a blank field becomes 0.
                    objPackageDto.PknAmount = Val(CType(row.FindControl("hidAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                    objPackageDto.ActPknAmount = Val(CType(row.FindControl("hidActualAmount"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                    objPackageDto.DiscountPer = Val(CType(row.FindControl("hidDiscountPer"), System.Web.UI.HtmlControls.HtmlInputHidden).Value)
                    packCodeList.Add(objPackageDto)
                Next
            End If

            Dim saveSts As String = objIpDischargeBll.SavePatientPackageDetails(packCodeList, hidIpno.Value)
            ' Only the exact string "True" counts as success. Any other return value shows "Failed
            ' to Save" and skips the reload.
            If saveSts = "True" Then

                _genFun.RunScript(Me, "ShowError('Info','Data saved successfully.');$('#btSave').removeAttr('disabled')", True)
                ' Reloads the list from storage, so the repeater shows what was actually stored.
                BindPackage()
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Failed to Save');$('#btSave').removeAttr('disabled')", True)
                Exit Sub
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Failed to Save');$('#btSave').removeAttr('disabled')", True)
        End Try



    End Sub
#End Region
    ''' <summary>
    ''' Modifies the table in place and renumbers Slno from 1. In mode "N", index 1 gets the
    ''' second-package percentage and index 2 the third, both applied to Actualamount. For example,
    ''' with percentages 10 and 20, Actualamounts 10000, 8000 and 6000 give 10000, 7200 and 4800. In
    ''' other modes, Amount is only reformatted and DiscountPer is set to 0.
    ''' </summary>
    Public Sub RecalculationPackageAmount(ByRef objTable As DataTable)
        Try
            Dim pkgRow As DataRow
            Dim slno As Integer = 1
            Dim Count As Integer = objTable.Rows.Count
            For i As Integer = 0 To objTable.Rows.Count - 1
                pkgRow = objTable.Rows(i)
                pkgRow("Slno") = slno
                If hidPackageMode.Value = "N" Then
                    If Count >= 2 And i = 1 And Val(hidSecPackDiscount.Value) > 0 Then

                        pkgRow("Amount") = FormatNumber(Val(pkgRow("Actualamount")) - (Val(pkgRow("Actualamount")) * (Val(hidSecPackDiscount.Value) / 100)), hidDecimal.Value, GroupDigits:=TriState.False)
                        pkgRow("DiscountPer") = hidSecPackDiscount.Value
                    ElseIf Count >= 3 And i = 2 And Val(hidThdPackDiscount.Value) > 0 Then

                        pkgRow("Amount") = FormatNumber(Val(pkgRow("Actualamount")) - (Val(pkgRow("Actualamount")) * (Val(hidThdPackDiscount.Value) / 100)), hidDecimal.Value, GroupDigits:=TriState.False)
                        pkgRow("DiscountPer") = hidThdPackDiscount.Value
                    Else
                        ' A row that carried a discount goes back to its undiscounted
                        ' Actualamount. A row with DiscountPer 0 keeps its current Amount.
                        If Val(pkgRow("DiscountPer")) > 0 Then pkgRow("Amount") = pkgRow("Actualamount")
                        pkgRow("Amount") = FormatNumber(Val(pkgRow("Amount")), hidDecimal.Value, GroupDigits:=TriState.False)
                        pkgRow("DiscountPer") = 0
                    End If
                Else
                    pkgRow("Amount") = FormatNumber(Val(pkgRow("Amount")), hidDecimal.Value, GroupDigits:=TriState.False)
                    pkgRow("DiscountPer") = 0
                End If

                slno = slno + 1
                ' AcceptChanges only marks the row as unchanged; the DataBind that follows still
                ' shows the new values.
                pkgRow.AcceptChanges()
            Next
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#Region "INPACKAGE EDIT DELETE RIGHTS"
    Private Sub EditDelRights()
        Try
            Dim objmenu As New Cylaza.Mediware.CAS.Domain.MenuBLL
            Dim dtRights As New DataTable
            dtRights = objmenu.GetUserMenuData(Session("HoCode"), Session("UserCode"), _
                                                      Session("UserName"), "IP", "S", "")
            ' Defaults to "N" before the scan, so that a user without the menu entry never keeps
            ' an earlier "Y".
            hidEditright.Value = "N"
            Dim URObj As New Cylaza.Mediware.CAS.Core.UserRightsDto
            Dim objUserprofileDAL As New Cylaza.Mediware.CAS.SqlDataLayer.UserProfileDAL
            URObj = objUserprofileDAL.GetUserRightsByUniqueid(Session("UserCode"), "IP", "DISCHARGEBILL", Session("HoCode"))
            If dtRights.Rows.Count > 0 Then
                For i As Integer = 0 To dtRights.Rows.Count - 1
                    If dtRights.Rows(i)("CMENU_UNIQUEID").ToString = "ALLOW_PACKAGE_DISCOUNT_EDIT" Then
                        hidEditright.Value = "Y"
                    End If
                Next
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region
End Class
