' The settings, error texts, log-folder checks and the stored-procedure reader that MainService uses.
Partial Public Class MainService

    ''' <summary>
    ''' Holds the raw AppSettings strings that GetMuseumSettings copies in, with no parsing or
    ''' checks.
    ''' </summary>
    Friend Structure MuseumSettingsData
        Dim MuseumID As String
        Dim JsonInterval As String
    End Structure

    Friend Class ServiceSettings
        Public SleepTime As Integer
    End Class

    Friend Class ErrorMessages
        Public Shared ReadOnly Property WrongProcedureParameters As String
            Get
                Return "The stored procedure was called with wrong parameters."
            End Get
        End Property
        Public Shared ReadOnly Property WebServiceError As String
            Get
                Return "The museum web service returned an error."
            End Get
        End Property
    End Class

    ''' <summary>
    ''' SelectSP opens this connection string. It starts empty, so every SelectSP call fails into
    ''' its Catch until the string is set.
    ''' </summary>
    Friend IRISQRstr As String = ""
    ''' <summary>
    ''' SelectSP and LogFileExists overwrite this on failure, and nothing here clears it on success,
    ''' so it holds only the latest error text.
    ''' </summary>
    Friend ErrorMessage As String = ""
    Friend MuseumID As Integer
    Friend IntervalTime As Integer
    Friend MuseumTimeCode As String
    Friend MuseumSettings As MuseumSettingsData
    ''' <summary>
    ''' Val gives 0 for a missing or non-numeric SleepTime and reads leading digits, so "15s"
    ''' becomes 15.
    ''' </summary>
    Friend CurrentSettings As New ServiceSettings With {.SleepTime = Val(ConfigurationManager.AppSettings("SleepTime"))}

    Friend Function GetMuseumSettings() As MuseumSettingsData
        Dim Result As New MuseumSettingsData
        Result.MuseumID = ConfigurationManager.AppSettings("MuseumID")
        Result.JsonInterval = ConfigurationManager.AppSettings("JsonInterval")
        Return Result
    End Function

    ''' <summary>
    ''' Returns Nothing both on any exception and, when returnNothingIfEmpty is set, on zero rows,
    ''' so the return value alone does not tell the two apart.
    ''' </summary>
    Friend Function SelectSP(ByVal spName As String, ByVal isStoredProcedure As Boolean, ByVal timeoutSeconds As Integer, ByVal returnNothingIfEmpty As Boolean, ByVal logErrors As Boolean) As DataTable
        Try
            Dim table As New DataTable
            Using conn As New SqlConnection(IRISQRstr)
                Using cmd As New SqlCommand(spName, conn)
                    cmd.CommandType = If(isStoredProcedure, CommandType.StoredProcedure, CommandType.Text)
                    cmd.CommandTimeout = timeoutSeconds
                    Using da As New SqlDataAdapter(cmd)
                        ' Fill opens and closes the connection itself when it is closed, so no
                        ' explicit Open is needed.
                        da.Fill(table)
                    End Using
                End Using
            End Using
            If returnNothingIfEmpty AndAlso table.Rows.Count = 0 Then Return Nothing
            Return table
        Catch ex As Exception
            ' ErrorFunction runs only when logErrors is true, but ErrorMessage is set on every
            ' failure.
            If logErrors Then ErrorFunction(ex)
            ErrorMessage = "Error " + spName + " : " + ex.Message
            Return Nothing
        End Try
    End Function

    Friend Function LogFileExists() As Boolean
        Dim LogPath As String = My.Application.Info.DirectoryPath + "\LogFiles\Error.txt"
        Try
            Directory.CreateDirectory(My.Application.Info.DirectoryPath + "\LogFiles")
            ' Append mode creates the file if it is absent and keeps existing content, so opening
            ' it checks write access without writing.
            Using fs As New FileStream(LogPath, FileMode.Append)
            End Using
            Return True
        Catch ex As Exception
            ErrorMessage = "Cannot write the log file " + LogPath + " : " + ex.Message
            Return False
        End Try
    End Function

    Friend Sub CheckFolderCreated(ByVal dirPath As String)
        Try
            ' Failures are swallowed, so callers cannot tell whether the folder exists afterwards.
            If Not Directory.Exists(dirPath) Then Directory.CreateDirectory(dirPath)
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub CheckAndBackUpLogFiles(ByVal logDir As String, ByVal archiveDir As String)
        Try
            CheckFolderCreated(logDir)
            CheckFolderCreated(archiveDir)
            ' One stamp for the whole run gives every moved file the same suffix, so Error.txt
            ' becomes Error_yyyyMMdd_HHmmss.txt.
            Dim Stamp As String = DateTime.Now.ToString("yyyyMMdd_HHmmss")
            For Each LogFile As String In Directory.GetFiles(logDir)
                Try
                    ' A file that cannot be moved, for example one in use or whose stamped name
                    ' already exists, is skipped and the loop goes on.
                    File.Move(LogFile, Path.Combine(archiveDir, Path.GetFileNameWithoutExtension(LogFile) + "_" + Stamp + Path.GetExtension(LogFile)))
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
