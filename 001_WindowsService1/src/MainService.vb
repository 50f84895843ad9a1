Imports System.IO
Imports System.ServiceProcess
Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient
Imports Newtonsoft.Json

''' <summary>
''' Runs as a Windows service that repeatedly pulls new online sales records as JSON over HTTP and
''' stores each one through the SaveFacture stored procedure. OnStart sets the connection string,
''' prepares the log folders and starts a worker thread on ProcessQRNewFactures; OnStop only sets
''' StopProcess, which the worker reads at the top of each pass. Each pass reloads settings through
''' Initial and reads the latest stored facture to build the request. It then converts the JSON
''' reply to XML, maps each record into Facture and Payment values and hands them to SaveFacture.
''' Errors and status messages go through ErrorFunction, which appends a line to LogFiles\Error.txt.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class MainService
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' Sale channel of a facture; CInt of the value becomes the leading digit of the NetCode built
    ''' in ProcessQRNewFactures, so 3 for Internet.
    ''' </summary>
    Public Enum FactureType
        TicketOffice = 1
        Kiosk = 2
        Internet = 3
        USSD = 4
    End Enum

    Structure Payment
        Dim TypeID As Integer
        Dim Amount As ULong
        Dim RRN As String
        Dim Pan As Long
    End Structure

    ''' <summary>
    ''' One sale record; ProcessQRNewFactures fills the fields the JSON carries, and they are passed
    ''' one by one to SaveFacture rather than as a structure.
    ''' </summary>
    Structure Facture
        Dim ID As ULong
        Dim Number As Integer
        Dim [Type] As FactureType
        Dim Payment As Payment
        Dim Time As Integer
        Dim [Date] As Integer
        Dim Info As String
        Dim Tprice As Integer
        Dim Discount As Integer
        Dim PrintVal As Boolean
        Dim CashierID As Integer
        Dim DiscountPercent As Integer
        Dim TrackingCode As String
        Dim MuseumIDs As String
        Dim Prices As String
        Dim Numbers As String
        Dim ProvinceID As UShort
        Dim CountryID As UShort
        Dim PayBill As Boolean
        Dim Foreign As Boolean
        Dim CustomerCategory As UShort
        Dim Email As String
        Dim Mobile As String
    End Structure

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    'UserService overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'The main entry point for the process
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        'More than one NT Service may run within the same process. To add  
        'another service to this process, change the following line to  
        'create a second service object.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New MainService}

        ' Run blocks until the service is stopped; the service manager then calls OnStart and
        ' OnStop on the MainService instance.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Component Designer 
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer 
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor. 
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        'Instantiate the components that are created by the IDE 
        components = New System.ComponentModel.Container()
        Me.ServiceName = "Service1"
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        IRISQRstr = "Data Source=YOUR_SERVER;Initial Catalog=YOUR_DATABASE;User ID=YOUR_USER;Password=YOUR_PASSWORD"
        CheckAndBackUpLogFiles(My.Application.Info.DirectoryPath + "\LogFiles", My.Application.Info.DirectoryPath + "\ArchiveLogFiles")
        Dim QRThread As System.Threading.Thread
        Dim FileCreated As Boolean = LogFileExists()
        CheckFolderCreated(My.Application.Info.DirectoryPath + "\ArchiveLogFiles")
        ' A missing log file aborts the start with whatever ErrorMessage holds, before the worker
        ' thread is created.
        If FileCreated = False Then
            ' A service has no desktop for a message box: the failed start reports the error.
            Throw New Exception(ErrorMessage)
        End If
        QRThread = New Thread(AddressOf ProcessQRNewFactures)
        Try
            ' Raised and caught at once only so that ErrorFunction writes the start message, with
            ' the configured data source, to the error log.
            Throw New Exception("Sever started at : " + New SqlConnectionStringBuilder(IRISQRstr).DataSource)
        Catch ex As Exception
            ErrorFunction(ex)
        End Try
        ' The thread is started last so the start-up entry is logged before the worker can log
        ' anything.
        QRThread.Start()
    End Sub

    Protected Overrides Sub OnStop()
        ' Only requests a stop; the worker sees it at the next loop check, so stopping can wait up
        ' to one full sleep interval of ProcessQRNewFactures.
        StopProcess = True
    End Sub

    ''' <summary>
    ''' Written by OnStop on the service thread and read by the worker loop.
    ''' </summary>
    Dim StopProcess As Boolean

    ''' <summary>
    ''' Seeded from the first row of SelectFactureAll at the start of every pass and sent in the
    ''' request query, so the feed only returns records after the last stored one.
    ''' </summary>
    Dim FirstFactureIDNumVal As Integer
    ''' <summary>
    ''' Also overwritten with each saved facture's Number, so if a later record in the same batch
    ''' fails, this holds the last saved one until the next pass reloads it from the database.
    ''' </summary>
    Dim LastNetCodeValue As ULong
    Dim FirstFactureID As ULong

    ''' <summary>
    ''' Worker loop: each pass reloads settings, requests new records, saves them in feed order and
    ''' then sleeps. Two nested handlers log errors: the inner one catches request and save
    ''' failures, the outer one catches settings and database read failures, so one failing record
    ''' stops the rest of its batch and the loop goes on after the sleep.
    ''' </summary>
    Private Sub ProcessQRNewFactures()
        Do Until StopProcess = True
            Try
                ' The result is not checked; if settings have no MuseumID, MuseumID and
                ' IntervalTime keep their values from the previous pass.
                Initial()

                Dim FacturesDt As DataTable = SelectSP("SelectFactureAll", True, 30, True, True)
                If Not FacturesDt Is Nothing Then
                    ' An empty table makes Rows(0) throw; the outer handler logs it and the pass
                    ' goes straight to the sleep without calling the feed.
                    FirstFactureIDNumVal = FacturesDt.Rows(0)("Number")
                    FirstFactureID = FacturesDt.Rows(0)("ID")
                    LastNetCodeValue = FacturesDt.Rows(0)("NetCode")
                End If

                Dim url As String = "http://museum.example/Console/apps/ludovisi/getTheseExhibits.php?FirstFactureIDNumVal=" + FirstFactureIDNumVal.ToString + "&NetCodeValue=" + LastNetCodeValue.ToString + "&MuseumID=" + MuseumID.ToString
                Dim responseStatus As String = String.Empty
                Dim ResponseString As String = ""

                Dim req As WebRequest = WebRequest.Create(url)
                Dim resp As WebResponse
                Try
                    Try
                        resp = req.GetResponse()
                    Catch ex As Exception
                        ' Any failure to get a response, including an HTTP error status, which
                        ' WebRequest raises as a WebException, is logged under this single
                        ' message.
                        Throw New Exception("No Access To Json Url")
                    End Try

                    Using reader As New StreamReader(resp.GetResponseStream())
                        responseStatus = reader.ReadToEnd()
                    End Using

                    If responseStatus = "Access denied" Or responseStatus = "Access denied!!!" Then
                        Throw New Exception("No Access To Json Url")
                    End If

                    ' The feed answers "Next" when it has nothing new; Exit Try skips parsing and
                    ' the loop goes on to the sleep.
                    If responseStatus = "Next" Then
                        Exit Try
                    End If

                    ResponseString = JsonConvert.DeserializeObject(responseStatus).ToString
                    ResponseString = ResponseString.Replace("System.Collections.Generic.Dictionary`2", "")

                    ' The reply is wrapped under a ROOT property and converted with Json.NET, so
                    ' each item of a JSON array becomes one child element of the root, and each
                    ' field of an item becomes a child element with the field's name.
                    Dim xmldocument As XmlDocument = JsonConvert.DeserializeXmlNode("{ ""ROOT"":" & responseStatus & "}", "ROOT")

                    For ParentsNo As Integer = 0 To xmldocument.ChildNodes(0).ChildNodes.Count - 1
                        Dim Factures As New Facture
                        Dim PaymentVar As New Payment
                        ' Default payment type; only "User Balance" in PayType changes it to 4,
                        ' and any other text keeps 3.
                        PaymentVar.TypeID = 3
                        For FacturesNo As Integer = 0 To xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes.Count - 1
                            If xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "ID" Then
                                Factures.ID = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "InfoID" Then
                                Factures.TrackingCode = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "CountryID" Then
                                Factures.CountryID = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "CustomerCategoryID" Then
                                Factures.CustomerCategory = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "FactureTypeID" Then
                                Factures.Type = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "PayType" Then
                                Select Case xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                                    Case "Visa/MasterCard"
                                        PaymentVar.TypeID = 3
                                    Case "User Balance"
                                        PaymentVar.TypeID = 4
                                End Select
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "FactureTime" Then
                                ' Expects a date and a time separated by a space. A time part of
                                ' "9:05" gives Hours "09" and Minutes 5; they are joined as
                                ' "0905", so Time is 905.
                                Dim FactureTimeStr As String = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                                Dim Hours As String = CInt(FactureTimeStr.Split(" ")(1).Split(":")(0)).ToString("00")
                                Dim Minutes As Integer = CInt(FactureTimeStr.Split(" ")(1).Split(":")(1))
                                Factures.Time = CInt(Hours + Minutes.ToString("00"))
                                ' The date part with its hyphens removed is stored as a number of
                                ' digits, for example year, month and day joined into one integer.
                                Factures.Date = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText.Split(" ")(0).Replace("-", "")
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "InfoID" Then
                                Factures.TrackingCode = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "PayedAmount" Then
                                PaymentVar.Amount = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "InfoID" Then
                                Factures.TrackingCode = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "CustomerName" Then
                                'Do Nothing
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "CustomerMobile" Then
                                Factures.Mobile = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "CustomerEmail" Then
                                Factures.Email = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "RRN" Then
                                PaymentVar.RRN = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "FactureNumber" Then
                                Factures.Number = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "CardNumber" Then
                                ' A non-numeric card number is skipped, leaving Pan at 0, which
                                ' SaveFacture still writes as the last part of @Payments.
                                If IsNumeric(xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText) Then
                                    PaymentVar.Pan = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                                End If
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "GalleryTickets" Then
                                Factures.MuseumIDs = ""
                                Factures.Prices = ""
                                Factures.Numbers = ""
                                ' The first child of GalleryTickets holds a nested JSON array in
                                ' its text, which is parsed the same way under a second ROOT.
                                Dim ExhDocument As XmlDocument = JsonConvert.DeserializeXmlNode("{ ""ROOT"":" & xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).ChildNodes(0).InnerText & "}", "ROOT")
                                For PresentNo As Integer = 0 To ExhDocument.ChildNodes(0).ChildNodes.Count - 1
                                    For ObjectNo As Integer = 0 To ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes.Count - 1
                                        ' An entry whose first child is named Ticket is a plain
                                        ' ticket: MuseumIDs becomes "Ticket", and each nonzero ID
                                        ' and each No is appended with a closing "}".
                                        If ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(0).Name = "Ticket" Then
                                            If ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).Name = "Ticket" Then
                                                Factures.MuseumIDs = "Ticket"
                                            ElseIf ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).Name = "ID" Then
                                                If ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).InnerText <> 0 Then
                                                    Factures.Prices = Factures.Prices + "" + ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).InnerText + "}"
                                                End If
                                            ElseIf ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).Name = "No" Then
                                                Factures.Numbers = Factures.Numbers + "" + ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).InnerText + "}"
                                            End If
                                        Else
                                            ' Otherwise every child of the entry is an object
                                            ' named by its museum code, and its ID goes to Prices
                                            ' and its No to Numbers.
                                            For ItemNo As Integer = 0 To ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).ChildNodes.Count - 1
                                                If ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).ChildNodes(ItemNo).Name = "ID" Then
                                                    Factures.Prices = Factures.Prices + ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).ChildNodes(ItemNo).InnerText
                                                ElseIf ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).ChildNodes(ItemNo).Name = "No" Then
                                                    Factures.Numbers = Factures.Numbers + ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).ChildNodes(ItemNo).InnerText
                                                End If
                                            Next
                                            Factures.MuseumIDs = Factures.MuseumIDs + ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes(ObjectNo).Name
                                            ' Objects are joined with a comma and spaces, and the
                                            ' last one is closed with "}". Two objects A (ID 5, No
                                            ' 2) and B (ID 7, No 1) give MuseumIDs "A,
                                            ' B}", Prices "5,            7}" and Numbers "2,
                                            ' 1}".
                                            If ObjectNo < ExhDocument.ChildNodes(0).ChildNodes(PresentNo).ChildNodes.Count - 1 Then
                                                Factures.MuseumIDs = Factures.MuseumIDs + ",            "
                                                Factures.Numbers = Factures.Numbers + ",            "
                                                Factures.Prices = Factures.Prices + ",            "
                                            Else
                                                Factures.MuseumIDs = Factures.MuseumIDs + "}"
                                                Factures.Numbers = Factures.Numbers + "}"
                                                Factures.Prices = Factures.Prices + "}"
                                            End If
                                        End If
                                    Next
                                Next
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "InfoID" Then
                                Factures.TrackingCode = xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).InnerText
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "FacturePrice" Then
                                'Do Nothing
                            ElseIf xmldocument.ChildNodes(0).ChildNodes(ParentsNo).ChildNodes(FacturesNo).Name = "FactureTicketsCount" Then
                                'Do Nothing
                            End If
                        Next
                        ' NetCode is the type digit, the date digits, the time padded to four
                        ' digits and the number, joined and read as Int64. With type 3, time 905
                        ' and number 12 it reads 3, the date digits, 0905, 12. A string too long
                        ' for Int64 throws, and the inner handler logs it.
                        Dim dt As DataTable = SaveFacture(Factures.ID, Factures.Numbers, Factures.MuseumIDs, Factures.Prices, PaymentVar, Factures.Number, Factures.Type, Factures.Foreign, Factures.ProvinceID, Factures.CountryID, Factures.Email, Factures.Mobile, Convert.ToInt64(CInt(Factures.Type).ToString + Factures.Date.ToString + Factures.Time.ToString("0000") + Factures.Number.ToString))
                        ' Nothing means SaveFacture failed and has already set ErrorMessage, which
                        ' is thrown again here so the rest of the batch is skipped.
                        If dt Is Nothing Then
                            Throw New Exception(ErrorMessage)
                        End If
                        ' A one-column result is treated as an error text returned by the
                        ' procedure, and its first cell becomes the exception message.
                        If dt.Columns.Count = 1 Then
                            Throw New Exception(dt.Rows(0)(0))
                        End If
                        LastNetCodeValue = Factures.Number
                    Next

                Catch ex As Exception
                    ErrorFunction(ex)
                End Try

            Catch ex As Exception
                ErrorFunction(ex)
            End Try
            ' SleepTime is multiplied by 10000 milliseconds, so a SleepTime of 6 pauses the loop
            ' for 60 seconds.
            Thread.Sleep(CurrentSettings.SleepTime * 10000)
        Loop
    End Sub


    ''' <summary>
    ''' Logs the facture with masked card and mobile numbers, runs the SaveFacture stored procedure
    ''' and returns its first result set. On any failure it logs, sets ErrorMessage to "Error
    ''' SaveFacture : " plus the details and returns Nothing, which the caller checks.
    ''' </summary>
    Public Function SaveFacture(ByVal _ID As ULong, ByVal Number As String, ByVal MuseumID As String, ByVal Price As String, ByVal _Payments As Payment, ByVal FactureNumber As Integer, ByVal FactureTypeID As Integer, ByVal _Foreign As Boolean, ByVal _ProvinceID As UShort, ByVal _CountryID As UShort, ByVal _Email As String, ByVal _Mobile As String, ByVal _NetCode As ULong) As DataTable
        Try
            ' Payment amount 150000 by type 3 with RRN R and Pan 0 gives "3/150000/R/0".
            Dim PaymentsStr As String = ""
            PaymentsStr = PaymentsStr & _Payments.TypeID
            PaymentsStr = PaymentsStr & "/" & _Payments.Amount
            PaymentsStr = PaymentsStr & "/" & _Payments.RRN
            PaymentsStr = PaymentsStr & "/" & _Payments.Pan

            Dim table As New DataTable
            Using conn As New System.Data.SqlClient.SqlConnection(IRISQRstr)
                ' Keeps only the last ten characters of the mobile. A Nothing mobile, as when the
                ' feed has no CustomerMobile, makes Length throw, and the outer handler returns
                ' Nothing.
                _Mobile = If(_Mobile.Length <= 10, _Mobile, _Mobile.Substring(_Mobile.Length - 10, 10))
                Try
                    ' The card number and the mobile are logged masked, with their last four digits only.
                    Throw New Exception(_CountryID.ToString + "," + _ProvinceID.ToString + "," + FactureTypeID.ToString + "," + _NetCode.ToString + "," + PaymentsStr.Substring(0, PaymentsStr.LastIndexOf("/") + 1) + Right(_Payments.Pan.ToString, 4).PadLeft(_Payments.Pan.ToString.Length, "*"c) + "," + Right(_Mobile, 4).PadLeft(_Mobile.Length, "*"c) + "," + Price + "," + MuseumID + "," + Number)
                Catch ex As Exception
                    ErrorFunction(ex)
                End Try
                Dim cmd As New SqlClient.SqlCommand
                With cmd
                    .Connection = conn
                End With
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                Try
                    conn.Open()
                Catch ex As Exception
                    ' A connection failure is reported under this fixed message, which the outer
                    ' handler stores in ErrorMessage.
                    Throw New Exception("SQL Server Connection Problem")
                End Try
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.Clear()
                cmd.Parameters.Add("@Numbers", SqlDbType.VarChar)
                cmd.Parameters("@Numbers").Value = Number
                cmd.Parameters.Add("@MuseumIDs", SqlDbType.VarChar)
                cmd.Parameters("@MuseumIDs").Value = MuseumID
                cmd.Parameters.Add("@Prices", SqlDbType.VarChar)
                cmd.Parameters("@Prices").Value = Price
                cmd.Parameters.Add("@FactureTypeID", SqlDbType.Int)
                cmd.Parameters("@FactureTypeID").Value = FactureTypeID
                cmd.Parameters.Add("@ProvinceID", SqlDbType.TinyInt)
                ' Zero means no province or country, so the procedure receives NULL instead of 0.
                cmd.Parameters("@ProvinceID").Value = IIf(_ProvinceID = 0, DBNull.Value, _ProvinceID)
                cmd.Parameters.Add("@CountryID", SqlDbType.TinyInt)
                cmd.Parameters("@CountryID").Value = IIf(_CountryID = 0, DBNull.Value, _CountryID)
                cmd.Parameters.Add("@Payments", SqlDbType.VarChar)
                cmd.Parameters("@Payments").Value = PaymentsStr
                cmd.Parameters.Add("@Email", SqlDbType.VarChar)
                cmd.Parameters("@Email").Value = _Email
                cmd.Parameters.Add("@Mobile", SqlDbType.VarChar)
                cmd.Parameters("@Mobile").Value = _Mobile
                cmd.Parameters.Add("@Foreign", SqlDbType.Bit)
                cmd.Parameters("@Foreign").Value = _Foreign
                cmd.Parameters.Add("@ID", SqlDbType.BigInt)
                cmd.Parameters("@ID").Value = _ID
                cmd.Parameters.Add("@NetCode", SqlDbType.BigInt)
                cmd.Parameters("@NetCode").Value = _NetCode
                cmd.CommandText = "SaveFacture"
                ' Fill runs the procedure and loads its first result set into table; the caller
                ' reads both saved rows and error rows from it.
                da.Fill(table)
                conn.Close()
            End Using
            Return table
        Catch ex As Exception
            ErrorFunction(ex)
            ErrorMessage = "Error SaveFacture : " + ex.ToString
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sets ErrorMessage from the exception, mapping known message texts to fixed ErrorMessages
    ''' values, and appends one line with the museum, interval, message, source file and line to
    ''' LogFiles\Error.txt. Any failure while writing the log is ignored, so logging never throws to
    ''' the caller.
    ''' </summary>
    Public Sub ErrorFunction(ByVal ex As Exception)
        If ex.Message.Contains("Procedure or function") Then
            ErrorMessage = ErrorMessages.WrongProcedureParameters
        ElseIf (ex.Message.Contains("Func error") Or ex.Message.Contains("WebException: The remote server returned an error")) Then
            ErrorMessage = ErrorMessages.WebServiceError
        Else
            ErrorMessage = ex.Message
        End If
        ' True asks for file and line data, which GetFileLineNumber returns as 0 when no debug
        ' symbols are present.
        Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(ex, True)
        Dim line As Integer
        Dim StackFrameText As String = ""
        ' Stops at the first frame with a known line. If none has one, line ends as 0 and
        ' StackFrameText holds the last frame's file name, or stays empty when there are no
        ' frames.
        For i As Integer = 0 To st.FrameCount - 1
            line = st.GetFrame(i).GetFileLineNumber()
            StackFrameText = st.GetFrame(i).GetFileName()
            If line > 0 Then
                Exit For
            End If
        Next i
        Try
            Dim LogPath As String = My.Application.Info.DirectoryPath + "\LogFiles\Error.txt"
            ' A log over 10,000,000 bytes is renamed with the museum and interval appended to its
            ' name, so the append below starts a new Error.txt.
            If System.IO.File.Exists(LogPath) AndAlso System.IO.File.ReadAllBytes(LogPath).Length > 10000000 Then
                Rename(LogPath, LogPath & "_" & MuseumID & "_" & IntervalTime & ".txt")
            End If
            ' FileMode.Append creates the file if it does not exist and writes after any existing
            ' content.
            Using fs As FileStream = New FileStream(LogPath, FileMode.Append)
                Using w As StreamWriter = New StreamWriter(fs, Encoding.UTF8)
                    Dim MessageText As String = MuseumID & " : " & IntervalTime & " : " & ex.Message & " : " & StackFrameText & " : " & line & vbCrLf
                    w.WriteLine(MessageText)
                End Using
            End Using
        Catch exe As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reloads museum settings on every pass and derives MuseumID, IntervalTime and MuseumTimeCode
    ''' from them. Returns False when no MuseumID is set or when any conversion fails.
    ''' </summary>
    Private Function Initial() As Boolean
        Try
            MuseumSettings = GetMuseumSettings()
            If Not MuseumSettings.MuseumID Is Nothing Then
                MuseumID = CInt(MuseumSettings.MuseumID.Replace(" ", ""))
                ' A JsonInterval of "8:30" gives "8" and "30" joined as "830", so IntervalTime is
                ' 830.
                IntervalTime = CInt(MuseumSettings.JsonInterval.Split(":")(0) + MuseumSettings.JsonInterval.Split(":")(1))
                ' Each part plus 100 with its first digit dropped is padded to two digits, so
                ' "8:30" gives "08" and "30", and MuseumTimeCode is the MuseumID followed by
                ' "0830".
                MuseumTimeCode = MuseumSettings.MuseumID.Replace(" ", "") + (CDbl(MuseumSettings.JsonInterval.Split(":")(0)) + 100).ToString.Substring(1) + (CDbl(MuseumSettings.JsonInterval.Split(":")(1)) + 100).ToString.Substring(1)
                Return True
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Class
