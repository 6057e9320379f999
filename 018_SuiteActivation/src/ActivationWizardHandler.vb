Imports System.IO
Imports CAPICOM


''' <summary>
''' Drives the activation wizard form by showing one group box at a time, building an encrypted
''' request code from the checked packs, and applying a response code that records each granted pack
''' through FileManager. State is held in fields between button clicks. One instance must therefore
''' serve the form for its whole life, or the frame, pack bits and result lists fall out of step.
''' </summary>
Public Class ActivationWizardHandler
    Private Const CLASSNAME As String = "ActivationWizardHandler"
    ''' <summary>
    ''' Typed as the wizard form so its named controls can be reached directly. The constructor
    ''' assigns it before its first ShowFrame call because every frame method dereferences it.
    ''' </summary>
    Private _ActivationForm As ActivationWizard
    ' variable to store reference of SuiteActivation form

    'Variable to  manage frames
    Private _StartFrame As Frame = Frame.PackSelection
    ' First frame to be visible when the wizard starts
    Private _EndFrame As Frame = Frame.Finish
    ' Last frame to be loaded on the wizard
    Private _CurrentFrame As Frame
    ' variable to store current frame
    'Managers for files and databases

    Private _NotActivatedPacks As System.Collections.ArrayList
    'Required for Checking if pack is already registered

    Private _PackInfoArr() As String
    ''' <summary>
    ''' Holds one character per pack slot, with each position matching that pack's index in
    ''' _PackInfoArr. AppendPackInfo sets a slot to "1" for each checked pack, and
    ''' GenerateRequestCode reads the whole string as a binary number. Only UpdatePackIndexes resets
    ''' it, so slots set by an earlier request stay set until then.
    ''' </summary>
    Private _PackBinary As String
    ''' <summary>
    ''' Holds one letter per pack slot. ReadPacksVersion writes these letters from each checked
    ''' pack's registry Version value, and GenerateRequestCode appends the string to the end of the
    ''' request code.
    ''' </summary>
    Private _PacksVersion As String = "000000000000000000000000000000000000000000000000"
    Private _Utils As New Utils
    Private _EncObj As New Encrypt
    ''' <summary>
    ''' Shared between request building and response checking. GenerateRequestCode writes
    ''' gsVersionNo into it, and RequestResponseValidate reads the req and gs fields that its
    ''' Check...Format calls fill in.
    ''' </summary>
    Private _ValidateObj As New Validate
    Private _FileObj As New FileManager
    ''' <summary>
    ''' Comma-separated names of requested packs the last response did not grant.
    ''' RequestResponseValidate builds this list and Viewlog writes it out.
    ''' </summary>
    Private _InvalidRequest As String
    ''' <summary>
    ''' Comma-separated names of packs granted by a response, in slot order. RequestResponseValidate
    ''' appends to it and Viewlog writes it out.
    ''' </summary>
    Private _ValidRequest As String
    ''' <summary>
    ''' Generated once per handler, on the first GenerateRequestCode call, and reused by later
    ''' requests from the same handler.
    ''' </summary>
    Private _RandomStr As String = ""
    ''' <summary>
    ''' Set by IsRequestGenerated. ShowFrame preloads the stored request into tbRequest only when
    ''' this is True.
    ''' </summary>
    Private _bRequestGenerated As Boolean
    Private _VersonNo As String

    '********************************************************************************
    ' Purpose       : Constructor
    ' Inputs        : prmObjFrm: an object of App Activation Wizard form.
    ' Outputs       : None
    ' Calls         : ShowFrame
    '********************************************************************************
    Public Sub New(ByRef prmObjFrm As Form)
        'If Request is already generated then all panels other than Request-Response panel is disabled.
        If IsRequestGenerated() Then
            ' A stored request means an earlier run stopped after generating its code. Yes resumes
            ' at the request/response step with that code. No deletes the stored request and
            ' starts again at pack selection.
            If MsgBox(Utils.GetString("WARNING_ACT"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Utils.GetString(1026)) = MsgBoxResult.Yes Then
                _CurrentFrame = Frame.ReqResponseHandler
                _ActivationForm = prmObjFrm
                ShowFrame(Frame.ReqResponseHandler)
            Else
                _FileObj.DeleteFileEntry("ActivationRequest")
                _CurrentFrame = Frame.PackSelection
                _ActivationForm = prmObjFrm
                ShowFrame(Frame.PackSelection)
            End If
        Else
            _CurrentFrame = Frame.PackSelection
            _ActivationForm = prmObjFrm
            Me.ShowFrame(Frame.PackSelection)
        End If

        ' Runs after the first frame is shown. It clears _PackBinary and loads the pack-name table
        ' that GenerateRequestCode, ReadPacksVersion and RequestResponseValidate index into.
        UpdatePackIndexes()
    End Sub
    '********************************************************************************
    ' Purpose       : Enumeration for all the frames in the wizard.
    '           'Caution: Do not change the order of this enumeration
    '********************************************************************************
    Public Enum Frame
        ''' <summary>
        ''' The numeric values double as step numbers, because ShowFrame shows value + 1 in the step
        ''' label. Reordering them changes the labels and the first/last checks made against
        ''' _StartFrame and _EndFrame.
        ''' </summary>
        PackSelection = 0
        SerialKey = 1
        ReqResponseHandler = 2
        Finish = 3
    End Enum


    '**************************************************************************************
    ' Purpose       : Wizard Object 
    '**************************************************************************************
    Public Property Wizard() As Form
        Get
            Return _ActivationForm
        End Get
        Set(ByVal Value As Form)
            _ActivationForm = Value
        End Set
    End Property

    '**************************************************************************************
    ' Purpose       : Current Frame Name
    '**************************************************************************************
    Public Property CurrentFrame() As Frame
        Get
            Return _CurrentFrame
        End Get
        Set(ByVal Value As Frame)
            ' Changes only the recorded frame, not which group box is visible; ShowFrame updates
            ' both.
            _CurrentFrame = Value
        End Set
    End Property

    '********************************************************************************
    ' Purpose       : It determines whether a Request Code file is present in Common App Data folder
    ' Inputs        : None
    ' Outputs       : returns true if file is present of false
    ' Calls         : FileObj.IsFileEntryPresent()
    '********************************************************************************
    Function IsRequestGenerated() As Boolean
        ' Also caches the answer in _bRequestGenerated for ShowFrame. If the lookup throws, the
        ' error is logged and the function falls through to Boolean's default, False.
        Try
            If _FileObj.IsFileEntryPresent("ActivationRequest") Then
                _bRequestGenerated = True
                Return True
            End If
            _bRequestGenerated = False
            Return False
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.IsRequestGenerated, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : Set the various controls on a frame visible or invisible
    ' Inputs        : prmFrameName: Name of the frame
    ' Outputs       : None
    ' Calls         : GetFrame
    '********************************************************************************
    Function ShowFrame(ByVal prmFrameName As Frame)
        Try
            ' Hides all four group boxes first, so exactly one is visible after the Select below.
            MakeAllFramesVisible(False)

            Select Case prmFrameName
                Case Frame.PackSelection
                    ' With an empty list, the first call reads the packs and fills the list but
                    ' returns False. The second call then returns True only if at least one
                    ' unactivated pack was added. False here therefore means nothing is left to
                    ' activate, and the form closes.
                    UpdatePacksListBox()
                    If Not (UpdatePacksListBox()) Then
                        MsgBox(Utils.GetString("activatedAll"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                        _ActivationForm.Close()
                    Else
                        GetFrame(Frame.PackSelection).Visible = True
                        UpdatePacksListBox()
                    End If

                Case Frame.Finish
                    ' On the last step the exit button becomes the finish button and the log
                    ' button appears.
                    _ActivationForm.btnViewLog.Visible = True
                    _ActivationForm.btnExit2.Text = "&Finish"
                    GetFrame(Frame.Finish).Visible = True

                Case Frame.ReqResponseHandler
                    ' The stored code is shown only when a request was found at startup. Otherwise
                    ' tbRequest keeps whatever GenerateRequestCode wrote there.
                    If _bRequestGenerated Then
                        _ActivationForm.tbRequest.Text = _FileObj.ReadFileEntry("ActivationRequest")
                    End If
                    GetFrame(Frame.ReqResponseHandler).Visible = True

                Case Frame.SerialKey
                    GetFrame(Frame.SerialKey).Visible = True
            End Select

            ' Recorded after the Select, so the field and label follow the requested frame even
            ' when the pack-selection branch closes the form.
            _CurrentFrame = prmFrameName
            ' Example: ReqResponseHandler is 2, so the label reads "Step 3".
            _ActivationForm.lblStepInfo.Text = "Step " & CType((_CurrentFrame + 1), String)

        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.ShowFrame, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : It updates the list of packs on the wizard if they are not already selected
    ' Inputs        : None
    ' Outputs       : returns true if pack is updated
    ' Calls         : FillListBox
    '********************************************************************************
    Function UpdatePacksListBox() As Boolean
        Dim iCount As Integer = 0
        ' Used for enumerating all unactivated packs

        Try
            ' Returns True as soon as the list already has items, so packs are read from storage
            ' once per form. When it does read, no Return is reached and the result is False.
            If _ActivationForm.clbPackList.Items.Count > 0 Then Return True
            ' ReadPacks fills NonActivatedPacks, the array the loop below walks.
            _FileObj.ReadPacks()
            _Utils.XmlReaderForPacks()
            'enumerate all unactivated packs in Common App Data File and add them to PackNames array
            _NotActivatedPacks = New System.Collections.ArrayList()

            For iCount = 0 To UBound(_FileObj.NonActivatedPacks, 1)
                ' Empty slots in the array are skipped. Every other name is added to the list.
                If (_FileObj.NonActivatedPacks(iCount) <> Nothing) Then
                    FillListBox(_FileObj.NonActivatedPacks(iCount))
                End If
            Next
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.UpdatePacksListBox, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : It displays packs names on pack selection page.
    ' Inputs        : NonActivated: packname
    ' Outputs       : None
    ' Calls         : None
    '********************************************************************************
    Function FillListBox(ByVal NonActivated As String)
        Try
            ' One stored pack name is shown to the user under a different display name.
            ' GetPackIndexFromPackRepo and Viewlog translate it back, so the literals in all three
            ' methods must stay in step. Items are added already checked.
            If StrComp(NonActivated, "Belrivo Software (Required) with included core pack", CompareMethod.Text) = 0 Then
                _ActivationForm.clbPackList.Items.Add("Belrivo Software (Required) with included Essential Pack", True)
            Else
                _ActivationForm.clbPackList.Items.Add(NonActivated, True)
            End If
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.FillListBox, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : Returns the frame object representing a specific frame
    ' Inputs        : prmFrameName: Name of frame
    ' Outputs       : Frame object representing the frame
    ' Calls         : None
    '********************************************************************************
    Function GetFrame(ByVal prmFrameName As Frame) As GroupBox
        Dim grpFrameObj As GroupBox

        Try
            ' A value outside the four cases leaves the result as Nothing. The caller's .Visible
            ' assignment then throws into that caller's own catch.
            Select Case prmFrameName
                Case Frame.PackSelection
                    grpFrameObj = _ActivationForm.grpPackSelect

                Case Frame.Finish
                    grpFrameObj = _ActivationForm.grpFinishPage

                Case Frame.ReqResponseHandler
                    grpFrameObj = _ActivationForm.grpReqResHandler

                Case Frame.SerialKey
                    grpFrameObj = _ActivationForm.grpSerialKey
            End Select

            Return grpFrameObj
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.GetFrame, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : Set the shared properties of all frames to True or False
    ' Inputs        : prmbVisible: indicating if the group box should be made visible
    ' Outputs       : The frames on wizard are made visible or invisible
    ' Calls         : GetFrame
    '********************************************************************************
    Function MakeAllFramesVisible(ByVal prmbVisible As Boolean)
        Try
            ' If one lookup throws, the catch skips the remaining boxes, and they keep their
            ' previous visibility.
            GetFrame(Frame.PackSelection).Visible = prmbVisible
            GetFrame(Frame.Finish).Visible = prmbVisible
            GetFrame(Frame.ReqResponseHandler).Visible = prmbVisible
            GetFrame(Frame.SerialKey).Visible = prmbVisible
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.MakeAllFramesVisible, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : Checks if next button is enabled or disabled depending on the current frame
    ' Inputs        : None
    ' Outputs       : Returns boolean depending if the next button is enabled or disabled
    ' Calls         : None
    '********************************************************************************
    Function IsNextButtonEnabled() As Boolean
        Try
            ' Next is disabled only on the last frame.
            If _CurrentFrame = _EndFrame Then Return False
            Return True
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.IsNextButtonEnabled, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : Checks if previous button is enabled or disabled depending on the current frame
    ' Inputs        : None
    ' Outputs       : Returns boolean depending if the previous button is enabled or disabled
    ' Calls         : None
    '********************************************************************************
    Function IsPreviousButtonEnabled() As Boolean
        Try
            ' Back is disabled on the first and last frames and on the request/response step. Once
            ' a request code has been generated, the user can only move forward or leave.
            If _CurrentFrame = _StartFrame Then Return False
            If _CurrentFrame = _EndFrame Then Return False
            If _CurrentFrame = Frame.ReqResponseHandler Then Return False
            Return True
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.IsPreviousButtonEnabled, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : Navigates to the next frame on the wizard and makes it visible
    ' Inputs        : None
    ' Outputs       : returns true or false denoting success or failure
    ' Calls         : ShowFrame, UpdateDescriptionLabel, UpdateStepsInfoLabel, FillListBox , and 
    '                 RequestResponseValidate
    '********************************************************************************
    Function NavigateToNextFrame() As Boolean
        ' Stays True until a checked or indeterminate item is found, so True after the loop means
        ' nothing is selected.
        Dim _chkItem As Boolean = True
        'flag to ensure that a pack is selected
        Dim iCount As Integer
        Dim _bSerialKey As Boolean
        Dim _sGrabbedKey As String

        Try
            Select Case _CurrentFrame
                Case Frame.PackSelection
                    For iCount = 0 To _ActivationForm.clbPackList.Items.Count - 1
                        ' Any state other than Unchecked counts as selected.
                        If Not (_ActivationForm.clbPackList.GetItemCheckState(iCount) = CheckState.Unchecked) Then
                            _chkItem = False
                        End If
                    Next
                    If _chkItem Then
                        MsgBox(Utils.GetString("warningSelect"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                        ' Re-showing the same frame keeps the user on pack selection.
                        ShowFrame(Frame.PackSelection)
                    Else
                        ShowFrame(Frame.SerialKey)
                    End If
                    ' Every handled frame except Finish returns True, even when validation kept
                    ' the user on the same frame.
                    Return True

                Case Frame.Finish
                    Return False

                Case Frame.ReqResponseHandler
                    ' Offline path: the user has pasted the response into tbResponse. A valid
                    ' response leads to the finish page and a log entry; an invalid one shows a
                    ' warning and keeps the user here.
                    If RequestResponseValidate() Then
                        ShowFrame(Frame.Finish)
                        Viewlog()
                    Else
                        MsgBox(Utils.GetString("warningRes"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                    End If
                    Return True

                Case Frame.SerialKey
                    ' if the length of serial key is less than 1 then validation error is displayed
                    If _ActivationForm.txtSerialkey.Text.Length < 1 Then
                        MsgBox(Utils.GetString("warningSerial"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                        ShowFrame(Frame.SerialKey)
                    Else
                        ' Online path: the request is generated and sent straight to the
                        ' activation server, and the reply is validated in the same click.
                        If _ActivationForm.rbOnline.Checked Then
                            ' When a serial key was stored by an earlier activation, the typed key
                            ' must match it, ignoring case. Otherwise any non-empty key is
                            ' accepted and GenerateRequestCode embeds it as typed.
                            _bSerialKey = _FileObj.IsFileEntryPresent("SerialKey")
                            If _bSerialKey Then
                                _sGrabbedKey = _FileObj.ReadFileEntry("SerialKey")
                                If StrComp(_ActivationForm.txtSerialkey.Text, _sGrabbedKey, CompareMethod.Text) = 0 Then
                                    ' GenerateRequestCode must run before IsOnlineActivated,
                                    ' because IsOnlineActivated sends whatever tbRequest holds.
                                    GenerateRequestCode()
                                    _ActivationForm.Cursor = Cursors.WaitCursor
                                    ' On failure IsOnlineActivated has already shown a message and
                                    ' deleted the stored request, so this branch does nothing
                                    ' more.
                                    If IsOnlineActivated() Then
                                        If RequestResponseValidate() Then
                                            ShowFrame(Frame.Finish)
                                            Viewlog()
                                        Else
                                            ' Clears the rejected response so the next attempt
                                            ' starts empty.
                                            _ActivationForm.tbResponse.Text = ""
                                            MsgBox(Utils.GetString("warningRes"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                                        End If
                                    End If
                                    _ActivationForm.Cursor = Cursors.Default
                                Else
                                    ' Shown when the typed key differs from the stored one; no
                                    ' request is generated.
                                    MsgBox(Utils.GetString(1002), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                                End If
                            Else
                                GenerateRequestCode()
                                _ActivationForm.Cursor = Cursors.WaitCursor
                                If IsOnlineActivated() Then
                                    If RequestResponseValidate() Then
                                        ShowFrame(Frame.Finish)
                                        Viewlog()
                                    Else
                                        _ActivationForm.tbResponse.Text = ""
                                        MsgBox(Utils.GetString("warningRes"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                                    End If
                                End If
                                _ActivationForm.Cursor = Cursors.Default
                            End If
                        Else
                            ' Offline path: clears any old response, generates the request, and
                            ' moves to the step where the user copies the request out and pastes a
                            ' response in.
                            _ActivationForm.tbResponse.Text = ""
                            _bSerialKey = _FileObj.IsFileEntryPresent("SerialKey")
                            If _bSerialKey Then
                                _sGrabbedKey = _FileObj.ReadFileEntry("SerialKey")
                                If StrComp(_ActivationForm.txtSerialkey.Text, _sGrabbedKey, CompareMethod.Text) = 0 Then
                                    GenerateRequestCode()
                                    ShowFrame(Frame.ReqResponseHandler)
                                Else
                                    MsgBox(Utils.GetString(1002), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                                End If
                            Else
                                GenerateRequestCode()
                                ShowFrame(Frame.ReqResponseHandler)
                            End If
                        End If
                    End If
                    Return True
            End Select
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.NavigateToNextFrame, " & ex.Source, ex.Message, False)
        Finally
            ' Restores the normal cursor even when validation, the web call or the log write
            ' throws.
            _ActivationForm.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Sends the current request code as the ClientInfo query value to Utils.OnlineActivationUrl.
    ''' It reads at most 256 characters of the reply into tbResponse and judges the outcome only by
    ''' how many characters came back.
    ''' </summary>
    Function IsOnlineActivated() As Boolean
        Dim stReq As Stream
        Dim rdRes As StreamReader
        Dim strReq As String
        Dim iBytesRead As Integer
        ' Bounds 0 to 256 give 257 slots, one more than the read asks for.
        Dim szBuffer(256) As [Char]
        Dim strOutput As String

        Try
            strReq = _ActivationForm.tbRequest.Text
            Dim req As System.Net.WebRequest = _
                System.Net.WebRequest.Create(Utils.OnlineActivationUrl + "?ClientInfo=" + strReq)
            Dim res As System.Net.WebResponse = req.GetResponse()

            'Use a StreamReader for easy access to the Response stream.
            stReq = res.GetResponseStream()
            rdRes = New StreamReader(stReq)
            'Read up to 256 characters of the response.
            iBytesRead = rdRes.Read(szBuffer, 0, 256)
            strOutput = New String(szBuffer, 0, iBytesRead)

            If iBytesRead > 0 Then
                _ActivationForm.tbResponse.Text = strOutput
            End If

            ' More than 10 characters is taken as a response code. Exactly 4 characters is treated
            ' as a resource key for Utils.GetString and shown to the user. Any other length gets
            ' the generic serial key message. Both failure paths clear the response and delete the
            ' stored request, so the next attempt builds a fresh one.
            If iBytesRead > 10 Then
                Return True
            Else
                If iBytesRead = 4 Then
                    MsgBox(Utils.GetString(strOutput), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                    _ActivationForm.tbResponse.Text = ""
                    _FileObj.DeleteFileEntry("ActivationRequest")
                    Return False
                Else
                    MsgBox("Invalid Serial Key.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(1026))
                    _ActivationForm.tbResponse.Text = ""
                    _FileObj.DeleteFileEntry("ActivationRequest")
                    Return False
                End If
            End If

        Catch ex As Exception
            ' Network and read errors are logged and reported as False without a message to the
            ' user.
            Utils.LogException("ActivationWizardHandler.IsOnlineActivated, " + ex.Source, ex.Message, False)
            _ActivationForm.Cursor = Cursors.Default
            Return False
        Finally
            ' Closing the StreamReader also closes the response stream beneath it.
            If rdRes IsNot Nothing Then
                rdRes.Close()
                rdRes = Nothing
            End If


        End Try
    End Function


    '********************************************************************************
    ' Purpose       : Navigates to the previous frame and makes it visible
    ' Inputs        : None
    ' Outputs       : Returns OnScreenSteps corresponding to the current frame
    ' Calls         : ShowFrame 
    '********************************************************************************
    Function NavigateToPreviousFrame() As Boolean
        Try
            ' Steps back one frame. From pack selection it returns False without moving.
            ' IsPreviousButtonEnabled already blocks Back on the first, last and request/response
            ' frames.
            Select Case _CurrentFrame
                Case Frame.PackSelection
                    Return False

                Case Frame.Finish
                    ShowFrame(Frame.ReqResponseHandler)
                    Return True

                Case Frame.ReqResponseHandler
                    ShowFrame(Frame.SerialKey)
                    Return True

                Case Frame.SerialKey
                    ShowFrame(Frame.PackSelection)
                    Return True
            End Select
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.NavigateToPreviousFrame, " & ex.Source, ex.Message, False)
        End Try
    End Function


    '********************************************************************************
    ' Purpose       : It generates the request code for packs that are not activated and writes it to the file
    ' Inputs        : None
    ' Outputs       : returns true if packs are activated or false
    ' Calls         : AppendPackInfo,DecialtoBinary,RandomString,IsFileEntryPresent,ReadFileEntry,UpdateFileEntry
    '********************************************************************************
    Function GenerateRequestCode() As Boolean
        Dim count As Integer
        Dim iPackIndex As Integer
        Dim ValueAmount As Integer = 0
        Dim strPack As String
        Dim str3rdDigit As String
        Dim strActDays As String
        Dim strTemp As String
        Dim strPacksVerNo As String
        Dim strPackKey As String
        Dim strSerialKey As String
        Dim strVarsionNo As String
        Dim arrVersionNo() As String

        Try
            ' Sets one slot in _PackBinary for each checked item, found by its name in
            ' _PackInfoArr. Slots set by an earlier call stay set until UpdatePackIndexes resets
            ' the string.
            For count = 0 To _ActivationForm.clbPackList.Items.Count - 1
                If _ActivationForm.clbPackList.GetItemCheckState(count) = CheckState.Checked Then
                    iPackIndex = GetPackIndexFromPackRepo(_ActivationForm.clbPackList.Items(count))
                    AppendPackInfo(iPackIndex)
                End If
            Next

            'Belrivo Version Number Formation
            strVarsionNo = Utils.BinarytoDecimal(_PackBinary)
            ' The pack bitmap, read as a binary number and written in decimal, leads the request
            ' text. Results of up to 19 characters first go through Utils.StringFiller with width
            ' 7.
            If strVarsionNo.Length <= 19 Then
                strVarsionNo = Utils.StringFiller(strVarsionNo, 7, True)
            End If

            ' Example: a version string starting "4.7" splits into "4" and "7", giving gsVersionNo
            ' "V47". RequestResponseValidate later turns the response's copy of this field into
            ' "4.7".
            arrVersionNo = Utils.GetBelrivoVersion.Split(".")
            _ValidateObj.gsVersionNo = "V" + arrVersionNo(0) + arrVersionNo(1)

            ' If Random String is not generated then a new Random String is generated
            If _RandomStr = "" Then
                _RandomStr = Utils.RandomString(5, False)
            End If


            'SerialKey Formation
            strSerialKey = _ActivationForm.txtSerialkey.Text
            ' The typed serial key is padded through Utils.StringFiller to width 19 when it has 19
            ' characters or fewer.
            If strSerialKey.Length <= 19 Then
                strSerialKey = Utils.StringFiller(strSerialKey, 19, False)
            End If


            'UnUsedCode Formation
            strPackKey = Utils.RandomString(7, False)
            ' Builds the seven-character block from a two-character prefix, the literal "1" and
            ' four random characters. Example: Extended_Days "5" becomes "05", and random
            ' "AB3XQ9K" keeps "XQ9K", giving "051XQ9K". A two-character value is used as is. A
            ' three-character value, or no Extended_Start_Date entry, gives "-2".
            If _FileObj.IsFileEntryPresent("Extended_Start_Date") Then
                str3rdDigit = _FileObj.ReadFileEntry("Extended_Days")
                If str3rdDigit.Length = 1 Then
                    str3rdDigit = "0" + str3rdDigit
                ElseIf str3rdDigit.Length = 3 Then
                    str3rdDigit = "-2"
                End If
            Else
                str3rdDigit = "-2"
            End If
            ' With a two-character prefix, the "1" lands at the third character. That is the
            ' position RequestResponseValidate reads from gsUnusedCode.
            strPackKey = str3rdDigit + "1" + Microsoft.VisualBasic.Right(strPackKey, 4)


            strActDays = GenerateDaysUsed(_PackBinary)
            ' The pack version letters from ReadPacksVersion form the last field of the clear
            ' text.
            strPacksVerNo = ReadPacksVersion()
            ' The fields are joined in this order before encryption. RequestResponseValidate reads
            ' reqPacksKey, reqSerialKey and reqRandomKey back through _ValidateObj from the stored
            ' request, so changing the order or a field width affects that check.
            strTemp = strVarsionNo + _ValidateObj.gsVersionNo + _RandomStr + strSerialKey + strPackKey + "1234567" + strPacksVerNo
            If _EncObj Is Nothing Then
                _EncObj = New Encrypt
            End If

            'Encryption of the Code
            strPack = _EncObj.EncryptRequestCode(strTemp, strTemp.Length)

            ' The encrypted text is both shown and stored under ActivationRequest.
            ' IsRequestGenerated looks for that entry at the next start, and
            ' RequestResponseValidate checks the response against it.
            _ActivationForm.tbRequest.Text = strPack

            'Update the dosfile entry the Encrypted Request code
            _FileObj.UpdateFileEntry("ActivationRequest", strPack)
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.GenerateRequestCode, " & ex.Source, ex.Message, False)
        End Try
    End Function


    '********************************************************************************
    ' Purpose       : It generates the version no array.
    ' Inputs        : None
    ' Outputs       : returns the packs version string.
    ' Calls         : 
    '********************************************************************************
    Function ReadPacksVersion() As String
        Dim PackName As String
        Dim strPrefix As String
        Dim strSuffix As String
        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim iPackIndex As Integer
        Dim iPackIndex1 As Integer
        Dim iVersionNo As Integer
        Dim strVersionNo As String

        Try
            'This loop is used for checking VersionNo of Checked Pack
            For iPackIndex1 = 0 To _ActivationForm.clbPackList.CheckedItems.Count - 1
                PackName = _ActivationForm.clbPackList.CheckedItems(iPackIndex1)

                RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\HARBINGER KNOWLEDGE PRODUCTS\" + PackName, False)
                'opens Pack Name Sub-Key.
                If (Not IsNothing(RegKey)) Then
                    ' A missing value or 0 gives "A"; otherwise the value is offset from character
                    ' 64. Example: Version 3 gives ChrW(67), "C".
                    iVersionNo = RegKey.GetValue("Version")

                    If (iVersionNo <> 0) Then
                        strVersionNo = ChrW(64 + iVersionNo)
                    Else
                        strVersionNo = "A"
                    End If

                    iPackIndex = GetPackIndexFromPackRepo(_ActivationForm.clbPackList.CheckedItems(iPackIndex1))
                    ' Example: index 3 keeps characters 0 to 1 and the suffix from character 3 on,
                    ' so the new letter takes the place of character 2.
                    strPrefix = _PacksVersion.Substring(0, iPackIndex - 1)
                    strSuffix = _PacksVersion.Substring(iPackIndex)
                    _PacksVersion = strPrefix + strVersionNo + strSuffix
                End If
            Next
            ' The result stays in the field, so letters written by earlier calls remain in later
            ' requests.
            ReadPacksVersion = _PacksVersion
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.ReadPacksVersion, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : It validates the response code entered by user
    ' Inputs        : None
    ' Outputs       : Returns true when valid response code is found
    ' Calls         : DecialtoBinary,IsFileEntryPresent,ReadFileEntry,ReplaceTrialToRegularFile
    ' CreateFile,UpdateFileEntry,GetString,MsgBox 
    '********************************************************************************
    Function RequestResponseValidate() As Boolean
        Dim i As Integer


        Dim objEncrypt As New Encrypt

        Dim _RequestBinaryString As String
        Dim _PacksLicenseStatus As String
        Dim _TimeStampExpired As String
        Dim _ResponseBinaryString As String
        Dim _strResponse As String
        Dim strSessionId As String

        Try
            ' Checks the stored request first, then the response in tbResponse. Each
            ' Check...Format call fills the req or gs fields that the nested tests compare. Any
            ' failed test falls through, and the function returns Boolean's default, False.
            If _ValidateObj.CheckValidRequestCodeFormat(_FileObj.ReadFileEntry("ActivationRequest")) Then
                ' Bit string of the requested packs, one character per pack slot.
                _RequestBinaryString = Utils.DecialtoBinary(_ValidateObj.reqPacksKey)
                _strResponse = _ActivationForm.tbResponse.Text
                If _ValidateObj.CheckValidResponseCodeFormat(_strResponse) Then
                    ' The response's unused-code block must carry 1 at its third character.
                    If CType(Strings.Mid(_ValidateObj.gsUnusedCode, 3, 1), Integer) = 1 Then
                        ' The serial key in the response must equal the one in the request
                        ' exactly, case included.
                        If (StrComp(_ValidateObj.gsSerialKey, _ValidateObj.reqSerialKey, vbBinaryCompare) = 0) Then
                            ' Example: "V47" becomes "47" and then "4.7". The test below is a
                            ' string comparison, so "5.1" passes and "4.6" fails.
                            _ValidateObj.gsVersionNo = _ValidateObj.gsVersionNo.Remove(0, 1)
                            _ValidateObj.gsVersionNo = _ValidateObj.gsVersionNo.Insert(1, ".")
                            If _ValidateObj.gsVersionNo >= "4.7" Then
                                ' Characters 4 to 8 of the request's and response's random keys
                                ' must match, which ties the response to this particular request.
                                If StrComp(Mid(_ValidateObj.gsRandomKey, 4, 5), Mid(_ValidateObj.reqRandomKey, 4, 5), vbBinaryCompare) = 0 Then
                                    ' Once everything matches, the request is consumed. It is
                                    ' deleted from storage, and a new five-character session id is
                                    ' written to both stores.
                                    _FileObj.DeleteFileEntry("ActivationRequest")
                                    strSessionId = Utils.RandomString(5, True)
                                    _FileObj.UpdatePyramidFileEntry("SessionID", strSessionId)
                                    _FileObj.UpdateFileEntry("SessionID", strSessionId)
                                    ' Reloads _PackInfoArr and clears _PackBinary before the bits
                                    ' below are read.
                                    UpdatePackIndexes()
                                    _ResponseBinaryString = Utils.DecialtoBinary(_ValidateObj.gsPacksKey)
                                    _PacksLicenseStatus = Utils.DecialtoBinary(_ValidateObj.gsPaidPackKey)
                                    _InvalidRequest = ""
                                    RequestResponseValidate = True
                                    ' Positions in the bit strings are 1-based, so position i maps
                                    ' to _PackInfoArr(i - 1). A pack is granted only when both
                                    ' request and response carry 1 at i. A pack that was requested
                                    ' but not granted is added to _InvalidRequest.
                                    For i = 1 To Len(_RequestBinaryString) - 1
                                        If Mid(_RequestBinaryString, i, 1) = 1 Then
                                            If Mid(_ResponseBinaryString, i, 1) = 1 Then
                                                ' Positions 1 and 9 also call
                                                ' ReplaceTrialToRegularFile.
                                                If (i = 1 Or i = 9) Then
                                                    _FileObj.ReplaceTrialToRegularFile()
                                                End If
                                                Utils.CreateFile(_PackInfoArr(i - 1))
                                                ' The serial key is stored only on first activation.
                                                ' Later activations keep the first value, which
                                                ' NavigateToNextFrame compares typed keys against.
                                                If Not (_FileObj.IsFileEntryPresent("SerialKey")) Then
                                                    _FileObj.UpdateFileEntry("SerialKey", _ValidateObj.gsSerialKey)
                                                End If
                                                ' A paid pack gets "True$<date>$False". Otherwise
                                                ' the extended day count is saved from the first
                                                ' three characters of gsRandomKey, a start date is
                                                ' saved, and the entry ends in "True".
                                                If (Mid(_PacksLicenseStatus, i, 1)) = 1 Then
                                                    _TimeStampExpired = "True$" & Now.ToShortDateString & "$" & "False"
                                                Else
                                                    If _ValidateObj.gsVersionNo >= "4.7" Then
                                                        _FileObj.UpdateFileEntry("Extended_Days", Microsoft.VisualBasic.Left(_ValidateObj.gsRandomKey, 3))
                                                    Else
                                                        _FileObj.UpdateFileEntry("Extended_Days", Microsoft.VisualBasic.Left(_ValidateObj.gsUnusedCode, 2))
                                                    End If
                                                    _FileObj.UpdateFileEntry("Extended_Start_Date", Now.ToShortDateString)
                                                    _TimeStampExpired = "True$" & Now.ToShortDateString & "$" & "True"
                                                End If
                                                ' Each granted pack's entry is stored under that
                                                ' pack's name from _PackInfoArr.
                                                _FileObj.UpdateFileEntry(_PackInfoArr(i - 1), _TimeStampExpired)
                                                If _ValidRequest = Nothing Then
                                                    _ValidRequest = _PackInfoArr(i - 1)
                                                Else
                                                    _ValidRequest = _ValidRequest + "," + _PackInfoArr(i - 1)
                                                End If
                                            Else
                                                If _InvalidRequest = Nothing Then
                                                    _InvalidRequest = _PackInfoArr(i - 1)
                                                Else
                                                    _InvalidRequest = _InvalidRequest + "," + _PackInfoArr(i - 1)
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Runs whether or not the response was accepted.
            If _FileObj.ReadAllPacksPaid Then
                _FileObj.UpdateFileEntry("Extended_Days", "NA")
            End If
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.RequestResponseValidate, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       :  It create file and appended file.
    ' Inputs        :  prmsFileName: PackName File
    ' Outputs       :  Returns True if File is created
    ' Calls         : 
    '********************************************************************************
    Function CreateFile(ByVal prmsFileName As String)
        'prmsFileName is FileName which  Holds Repository File Name
        'sFileName is prmsFileName And Whole Path Of File
        'sFileLoc is the file location
        Dim sFileLoc As String
        Dim sFileName As String
        Dim sTime As String
        Dim FileStreamObj As StreamWriter
        Try
            ' Writes one timestamp line to a text file named after the pack in a fixed folder. The
            ' folder is created when missing, and an existing file is appended to.
            sFileLoc = "c:\temp\"
            sFileName = sFileLoc + prmsFileName + ".txt"
            ' Day comes first, then month and year, without zero padding, followed by the short
            ' time.
            sTime = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & DateTime.Now.ToShortTimeString

            If (System.IO.Directory.Exists(sFileLoc)) Then
            Else
                System.IO.Directory.CreateDirectory(sFileLoc)
            End If

            If System.IO.File.Exists(sFileName) Then
                FileStreamObj = System.IO.File.AppendText(sFileName)
            Else
                FileStreamObj = System.IO.File.CreateText(sFileName)
            End If

            FileStreamObj.WriteLine("Created on : " & sTime)
            FileStreamObj.Close()
            FileStreamObj = Nothing
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.CreateFile, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       : Update the binary pack, and packinfoarr
    ' Inputs        : None
    ' Outputs       : 
    ' Calls         : 
    '********************************************************************************
    Function UpdatePackIndexes()
        Try
            ' Clears every pack slot, so bits from earlier requests are dropped.
            _PackBinary = "00000000000000000000000"
            ' The index order of this table decides which bitmap slot and version letter each pack
            ' uses.
            _PackInfoArr = _Utils.XmlReaderForPacks()
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.UpdatePackIndexes, " & ex.Source, ex.Message, False)
        End Try
    End Function

    '********************************************************************************
    ' Purpose       :Generated Days Used to be added in the Request Code
    ' Inputs        :prmsBinaryPack: a string with 22 bit binary pack data 
    ' Outputs       : Returns Nothing
    ' Calls         : 
    '********************************************************************************
    Function GenerateDaysUsed(ByVal prmsBinaryPack As String)
    End Function


    '********************************************************************************
    ' Purpose       :Gets the index at which the given pack information is stored in Pack info array. 
    ' Inputs        :prmsPackName: pack's name
    ' Outputs       : Returns Integer Value
    ' Calls         : 
    '********************************************************************************
    Function GetPackIndexFromPackRepo(ByVal prmsPackName As String) As Integer
        Try
            Dim iCounter As Integer

            ' Maps the display name from FillListBox back to the stored name before searching.
            If StrComp(prmsPackName, "Belrivo Software (Required) with included Essential Pack", CompareMethod.Text) = 0 Then
                prmsPackName = "Belrivo Software (Required) with included core pack"
            End If

            ' Matching ignores case and surrounding spaces, and the first match wins. With no
            ' match, the loop falls through and returns Integer's default, 0, the first slot.
            For iCounter = 0 To _PackInfoArr.Length - 1
                If Trim(LCase(_PackInfoArr(iCounter))) = Trim(LCase(prmsPackName)) Then
                    Return iCounter
                End If
            Next
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.GetPackIndexFromPackRepo, " & ex.Source, ex.Message, False)
        End Try
    End Function


    '********************************************************************************
    ' Purpose       : Appends ont with a signle bit in the 22 bit pack data.
    ' Inputs        : prmiPackIndex: index of a pack information
    ' Outputs       : None
    ' Calls         : None
    '********************************************************************************
    Function AppendPackInfo(ByVal prmiPackIndex As Integer)
        Try
            Dim strPrefix As String
            Dim strSuffix As String
            ' Example: index 2 on "00000" gives "00" + "1" + "00" = "00100". An index at or past
            ' the end of the string throws, and the error is only logged.
            strPrefix = _PackBinary.Substring(0, prmiPackIndex)
            strSuffix = _PackBinary.Substring(prmiPackIndex + 1)
            _PackBinary = strPrefix + "1" + strSuffix
        Catch ex As Exception
            Utils.LogException("ActivationWizardHandler.AppendPackInfo, " & ex.Source, ex.Message, False)
        End Try
    End Function


    '********************************************************************************
    ' Purpose       : This funtion is used for log file create or append.
    ' Inputs        : None
    ' Outputs       : Create or append file.
    ' Calls         : 
    '********************************************************************************
    Function Viewlog() As Boolean
        Dim i As Integer
        Dim Invalidparts() As String
        Dim validparts() As String
        ' The log lives under CommonApplicationData. There is no Try here, so file errors reach
        ' the caller's handler.
        Dim strLogFile As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Belrivo\License_ViewLog.txt"
        Dim FileStreamObj As StreamWriter

        'Creating And Appending The Log File
        If System.IO.File.Exists(strLogFile) Then
            FileStreamObj = System.IO.File.AppendText(strLogFile)
        Else
            FileStreamObj = System.IO.File.CreateText(strLogFile)
        End If

        Dim Time As String
        Time = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & DateTime.Now.ToShortTimeString
        ' The standard time-zone name is appended in braces.
        Time = Time & " {" & TimeZone.CurrentTimeZone.StandardName & "}"


        FileStreamObj.WriteLine("====================================================================" & vbCrLf)
        FileStreamObj.WriteLine("Belrivo Activation Log" & vbCrLf)

        FileStreamObj.WriteLine("Log creation occured on: " & Time)

        FileStreamObj.WriteLine("Type: Activation")

        ' gsSerialKey is the key parsed from the response by RequestResponseValidate.
        FileStreamObj.WriteLine("Your Serial Key is: " + _ValidateObj.gsSerialKey & vbCrLf)

        ' Writes one Activated line per granted pack, showing the stored name under its display
        ' name.
        If _ValidRequest <> "" Then
            validparts = _ValidRequest.Split(",")
            For i = 0 To validparts.Length - 1
                If StrComp("Belrivo Software (Required) with included core pack", validparts(i), CompareMethod.Text) = 0 Then
                    FileStreamObj.WriteLine("Belrivo Software (Required) with included Essential Pack" + ": Activated ")
                Else
                    FileStreamObj.WriteLine(validparts(i) + ": Activated ")
                End If
            Next
        End If

        ' Writes one Not Activated line per refused pack, with the same name mapping.
        If _InvalidRequest <> "" Then
            Invalidparts = _InvalidRequest.Split(",")
            For i = 0 To Invalidparts.Length - 1
                If StrComp("Belrivo Software (Required) with included core pack", Invalidparts(i), CompareMethod.Text) = 0 Then
                    FileStreamObj.WriteLine("Belrivo Software (Required) with included Essential Pack" + ": Not Activated ")
                Else
                    FileStreamObj.WriteLine(Invalidparts(i) + ": Not Activated ")
                End If
            Next
        End If

        ' Closing the writer flushes the lines to disk.
        FileStreamObj.Close()
        FileStreamObj = Nothing
    End Function

End Class
