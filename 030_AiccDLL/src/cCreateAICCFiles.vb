Option Explicit On

Imports System.IO

' ==============================================================
' COMPONENT:   AiccDLL
' DESCRIPTION: Writes the four AICC course structure files of a level 1 course (.crs, .au,
'              .des, .cst) for one published interaction. The single assignable unit is
'              launched by AiccIndex.html, the frameset page the publish copies beside them.
' ==============================================================
Public Class cCreateAICCFiles

#Region "Constants"
    Private Const CLASSNAME As String = "cCreateAICCFiles"
    Private Const CONST_LAUNCH_FILE As String = "AiccIndex.html"
    Private Const CONST_AU_ID As String = "A1"
#End Region

#Region "Variables"
    Private Shared ExceptionLogger As New FusionExceptionHandler.ExceptionHandler
    Private _FileName As String
    Private _CoursePath As String
    Private _MaxScore As String
    Private _AuthorName As String
    Private _VendorName As String
#End Region

#Region "Properties"
    ''' <summary>The interaction name: base name of the course files and course title.</summary>
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
        End Set
    End Property

    ''' <summary>The publish folder the files are written into.</summary>
    Public Property CoursePath() As String
        Get
            Return _CoursePath
        End Get
        Set(ByVal value As String)
            _CoursePath = value
        End Set
    End Property

    Public Property MaxScore() As String
        Get
            Return _MaxScore
        End Get
        Set(ByVal value As String)
            _MaxScore = value
        End Set
    End Property

    Public Property AuthorName() As String
        Get
            Return _AuthorName
        End Get
        Set(ByVal value As String)
            _AuthorName = value
        End Set
    End Property

    Public Property VendorName() As String
        Get
            Return _VendorName
        End Get
        Set(ByVal value As String)
            _VendorName = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Writes &lt;FileName&gt;.crs, .au, .des and .cst into CoursePath, replacing earlier ones.
    ''' Returns False, with the error logged, when a file cannot be written.
    ''' </summary>
    Public Function CreateAiccFiles() As Boolean
        Dim lstrBaseName As String
        Dim lstrCourseID As String
        Try
            lstrBaseName = Path.Combine(_CoursePath, _FileName)
            ' The course id keeps only letters and digits: "Quiz One-2" gives "QuizOne2".
            lstrCourseID = New String(Array.FindAll(_FileName.ToCharArray(), AddressOf Char.IsLetterOrDigit))

            'Course description file: one level 1 course of one assignable unit and no blocks.
            File.WriteAllText(lstrBaseName & ".crs", _
                "[Course]" & vbCrLf & _
                "Course_Creator=" & _AuthorName & vbCrLf & _
                "Course_ID=" & lstrCourseID & vbCrLf & _
                "Course_System=" & _VendorName & vbCrLf & _
                "Course_Title=" & _FileName & vbCrLf & _
                "Level=1" & vbCrLf & _
                "Max_Fields_CST=2" & vbCrLf & _
                "Total_AUs=1" & vbCrLf & _
                "Total_Blocks=0" & vbCrLf & _
                "Version=2.0" & vbCrLf & _
                "[Course_Behavior]" & vbCrLf & _
                "Max_Normal=1" & vbCrLf & _
                "[Course_Description]" & vbCrLf & _
                _FileName & vbCrLf)

            'Assignable unit file: the launch page and the score the unit can reach.
            File.WriteAllText(lstrBaseName & ".au", _
                Quote("System_ID", "Type", "Command_Line", "File_Name", "Max_Score", "Mastery_Score", "Max_Time_Allowed", "Time_Limit_Action", "System_Vendor", "Core_Vendor", "Web_Launch", "AU_Password") & vbCrLf & _
                Quote(CONST_AU_ID, "Interaction", "", CONST_LAUNCH_FILE, _MaxScore, "", "", "", _VendorName, "", "", "") & vbCrLf)

            'Descriptor file: title and description of the unit.
            File.WriteAllText(lstrBaseName & ".des", _
                Quote("System_ID", "Developer_ID", "Title", "Description") & vbCrLf & _
                Quote(CONST_AU_ID, lstrCourseID, _FileName, _FileName) & vbCrLf)

            'Course structure file: the unit hangs under the root block.
            File.WriteAllText(lstrBaseName & ".cst", _
                Quote("Block", "Member") & vbCrLf & _
                Quote("ROOT", CONST_AU_ID) & vbCrLf)

            Return True
        Catch ex As Exception
            ExceptionLogger.LogException(ex, "IB_ErrorLog.txt", CLASSNAME & ".CreateAiccFiles", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One comma-separated line of quoted fields; a quote inside a field is doubled.
    ''' </summary>
    Private Function Quote(ByVal ParamArray pstrFields() As String) As String
        Dim lstrFields(pstrFields.Length - 1) As String
        For lintIndex As Integer = 0 To pstrFields.Length - 1
            lstrFields(lintIndex) = """" & If(pstrFields(lintIndex), "").Replace("""", """""") & """"
        Next
        Return String.Join(",", lstrFields)
    End Function

End Class
