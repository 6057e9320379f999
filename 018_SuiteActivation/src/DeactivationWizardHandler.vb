Option Strict Off
Option Explicit On 

''' <summary>
''' Drives a four-step deactivation wizard on a DeactivationWizard form. It shows one group box per
''' step, builds a request code from the checked packs, and validates a response typed in or fetched
''' online. On success it marks those packs deactivated in the file store and writes a log.
''' </summary>
Public Class DeactivationWizardHandler
    Private Const CLASSNAME As String = "DeactivationWizardHandler"

    ''' <summary>
    ''' The numeric order matters: ShowFrame shows the value plus one as the step number, and the
    ''' button-enable checks compare against the first and last values.
    ''' </summary>
    Public Enum Frame
        PackSelection = 0
        SerialKey = 1
        ReqResponseHandler = 2
        Finish = 3
    End Enum

    ' Member variables
    Private _ActivationForm As DeactivationWizard
    ''' <summary>
    ''' _StartFrame and _EndFrame are read only by IsPreviousButtonEnabled and IsNextButtonEnabled,
    ''' so changing them changes which buttons are enabled at the ends of the wizard.
    ''' </summary>
    Private _StartFrame As Frame = Frame.PackSelection
    Private _EndFrame As Frame = Frame.Finish
    Private _CurrentFrame As Frame
    Private _NotActivatedPacks As ArrayList
    ''' <summary>
    ''' Pack names returned by Utils.XmlReaderForPacks. A name's position in this array is also its
    ''' character index in _PackBinary, and the validation loop maps bit position i back to
    ''' _PackInfoArr(i - 1).
    ''' </summary>
    Private _PackInfoArr() As String
    Private _FileObj As New FileManager
    ''' <summary>
    ''' A string of 23 "0"/"1" flags set by UpdatePackIndexes and AppendPackInfo.
    ''' GenerateRequestCode converts it with Utils.BinarytoDecimal to form the packs part of the
    ''' request code.
    ''' </summary>
    Private _PackBinary As String
    Private _Utils As New Utils
    Private _EncObj As New Encrypt
    Private _ValidateObj As New Validate
    ''' <summary>
    ''' _InvalidRequest and _ValidRequest hold comma-joined pack names built by
    ''' RequestResponseValidate and split again by Viewlog. A pack name containing a comma would
    ''' therefore log as two lines.
    ''' </summary>
    Private _InvalidRequest As String
    Private _ValidRequest As String
    ''' <summary>
    ''' Filled once per handler instance the first time GenerateRequestCode runs, so every request
    ''' regenerated in the same session reuses this 5-character part.
    ''' </summary>
    Private _RandomStr As String = ""
    ''' <summary>
    ''' Set by IsRequestGenerated; ShowFrame reads it to decide whether to reload the stored request
    ''' into the request text box.
    ''' </summary>
    Private _bRequestGenerated As Boolean
    Private temp As String

    ' ------------------------------------------------------------------------------------
    '  Name: New
    '  Desc: Initializes the 'Activation Wizard Handler' type variable
    ' ------------------------------------------------------------------------------------
    '

    Public Sub New(ByRef prmObjFrm As System.Windows.Forms.Form)

        ' Set to ReqResponseHandler if Request is generated
        If IsRequestGenerated() Then
            ' A "DeactivationRequest" entry left from an earlier session resumes the wizard at the
            ' request/response step, skipping pack selection and serial entry. The form must be
            ' assigned before ShowFrame, which reads its controls.
            _CurrentFrame = Frame.ReqResponseHandler
            _ActivationForm = CType(prmObjFrm, DeactivationWizard)
            ShowFrame(Frame.ReqResponseHandler)
        Else
            _CurrentFrame = Frame.PackSelection
            _ActivationForm = CType(prmObjFrm, DeactivationWizard)
            ShowFrame(Frame.PackSelection)
        End If
        ' The log button stays hidden until ShowFrame reaches Finish. UpdatePackIndexes runs after
        ' the first frame is shown, and it must run before GetPackIndexFromPackRepo needs
        ' _PackInfoArr.
        _ActivationForm.btnViewLog.Visible = False
        ' Update pack indexes
        UpdatePackIndexes()

    End Sub
    ' ------------------------------------------------------------------------------------
    '  Name: Wizard
    '  Desc: Property procedure that represents a wizard form.
    '  Type: Read/Write
    '  Args
    '        (value)   [IN/OUT]  System.Windows.Forms.Form
    ' ------------------------------------------------------------------------------------
    '
    Public Property Wizard() As System.Windows.Forms.Form
        Get
            ' Return the form to the user.
            Return _ActivationForm
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            ' The value must actually be a DeactivationWizard; any other form makes CType throw
            ' InvalidCastException here.
            _ActivationForm = CType(Value, DeactivationWizard)
        End Set
    End Property
    ' ------------------------------------------------------------------------------------
    '  Name: CurrentFrame
    '  Desc: Property procedure that represents the presentation frame currently being
    '        displayed in the wizard.
    '  Type: Read/Write
    '  Args
    '        (value)   [IN/OUT]  Frame
    ' ------------------------------------------------------------------------------------
    '
    Public Property CurrentFrame() As Frame
        Get
            Return _CurrentFrame
        End Get
        Set(ByVal Value As Frame)
            ' Setting this only changes the tracked step and the button-enable answers, without
            ' showing or hiding any group box; ShowFrame updates both together.
            _CurrentFrame = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports whether a deactivation request is already stored and caches the answer in
    ''' _bRequestGenerated. If the file lookup throws, the exception is logged and the function
    ''' returns its default, False.
    ''' </summary>
    Public Function IsRequestGenerated() As Boolean
        Try
            If _FileObj.IsFileEntryPresent("DeactivationRequest") Then
                _bRequestGenerated = True
                Return True
            Else
                _bRequestGenerated = False
                Return False
            End If

        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "IsRequestGenerated, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: ShowFrame()
    '  Desc: Displays the specified presentation frame.
    '  Args
    '        [IN]      prmFrameName   Frame    Determines which frame to display
    ' ------------------------------------------------------------------------------------

    Public Function ShowFrame(ByVal prmFrameName As Frame)
        Try
            ' Every group box is hidden first, so exactly one frame is visible after the Select
            ' picks the target.
            MakeAllFramesVisible(False)

            Select Case prmFrameName

                Case Frame.PackSelection
                    ' The first call fills the list and returns the default False. The call in the
                    ' If then returns True at once when the list has items, so the message and
                    ' Close happen only when no pack could be added.
                    UpdatePacksListBox()
                    If Not UpdatePacksListBox() Then
                        MsgBox(Utils.GetString("ALL_PACKS_DEACTIVATED"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))
                        ' Closing the form here still lets the code below run, so _CurrentFrame
                        ' and the step label are updated on a form that is closing.
                        _ActivationForm.Close()

                    Else
                        GetFrame(Frame.PackSelection).Visible = True
                        UpdatePacksListBox()
                    End If
                Case Frame.Finish
                    ' In offline mode the log is written as Finish is shown. The online and
                    ' response paths in NavigateToNextFrame call Viewlog themselves when not
                    ' offline, so each successful run writes the log once.
                    _ActivationForm.btnViewLog.Visible = True
                    If _ActivationForm.rbOffline.Checked = True Then
                        Viewlog()
                    End If
                    _ActivationForm.btnExit2.Text = "&Finish"
                    GetFrame(Frame.Finish).Visible = True

                Case Frame.ReqResponseHandler
                    ' Only a request detected at construction is reloaded from the file store. A
                    ' request generated in this session is already in tbRequest because
                    ' GenerateRequestCode writes it there.
                    If _bRequestGenerated Then
                        _ActivationForm.tbRequest.Text = _FileObj.ReadFileEntry("DeactivationRequest")
                    End If
                    GetFrame(Frame.ReqResponseHandler).Visible = True

                Case Frame.SerialKey
                    GetFrame(Frame.SerialKey).Visible = True
            End Select

            ' Keep track of the current frame being displayed.
            _CurrentFrame = prmFrameName
            ' The enum value plus one gives the step label; for example, ReqResponseHandler (2)
            ' shows "Step 3" and Finish (3) shows "Step 4".
            _ActivationForm.lblStepInfo.Text = "Step " & CType(_CurrentFrame + 1, String)
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "ShowFrame, " & ex.Source, ex.Message, False)

        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: UpdatePacksListBox()
    '  Desc: Populate list of packs (Not deactivated) in the list box
    '  Args
    '
    ' ------------------------------------------------------------------------------------

    Public Function UpdatePacksListBox() As Boolean
        Try
            Dim i As Integer
            Dim iUBound As Integer

            ' The list is filled only once per form. Later calls leave user check states untouched
            ' and return True without rereading the packs.
            If _ActivationForm.clbPackList.Items.Count > 0 Then Return True

            _FileObj.ReadPacks()

            _NotActivatedPacks = New ArrayList

            ' FileManager.ReadPacks fills NonDeactivatedPacks; empty slots compare equal to
            ' Nothing and are skipped, so only named packs become list items. Each item is added
            ' already checked.
            For i = 0 To UBound(_FileObj.NonDeactivatedPacks)
                If (Not (_FileObj.NonDeactivatedPacks(i) = Nothing)) Then
                    FillListBox(_FileObj.NonDeactivatedPacks(i))
                End If
            Next i

        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "UpdatePacksListBox, " & ex.Source, ex.Message, False)
        End Try
    End Function

    Public Function FillListBox(ByVal NonDeActivated As String)
        Try
            ' One internal pack name is shown under a different label. GetPackIndexFromPackRepo
            ' maps the label back and Viewlog applies the same substitution, so these three
            ' strings must stay in step.
            If StrComp(NonDeActivated, "Belrivo Software (Required) with included core pack", CompareMethod.Text) = 0 Then
                _ActivationForm.clbPackList.Items.Add("Belrivo Software (Required) with included Essential Pack", True)
            Else
                _ActivationForm.clbPackList.Items.Add(NonDeActivated, True)
            End If


        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "FillListBox, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: GetFrame()
    '  Desc: Returns a reference to the groupbox associated with a wizard frame.
    '  Args
    '        [IN]      frame            Frame        Frame enumeration value
    ' ------------------------------------------------------------------------------------

    Public Function GetFrame(ByVal prmFrameName As Frame) As GroupBox
        ' An enum value not listed leaves the result Nothing; callers that then set .Visible
        ' throw, and that exception is logged in the caller.
        Try
            ' Return a reference to the appropriate frame.
            Select Case prmFrameName
                Case Frame.PackSelection
                    GetFrame = _ActivationForm.grpPackSelect
                Case Frame.Finish
                    GetFrame = _ActivationForm.grpFinishPage
                Case Frame.ReqResponseHandler
                    GetFrame = _ActivationForm.grpReqResHandler
                Case Frame.SerialKey
                    GetFrame = _ActivationForm.grpSerialKey
            End Select

        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "GetFrame, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: MakeAllFramesVisible()
    '  Desc: Shows or hides all frames.
    '  Args
    '        prmbVisible      [IN]     Boolean      True|False
    ' ------------------------------------------------------------------------------------

    Public Function MakeAllFramesVisible(ByVal prmbVisible As Boolean)
        Try
            ' It is best to return all instances of GetFrame to a global
            ' array to minimize calling the function needlessly.
            ' Start Frame
            GetFrame(Frame.PackSelection).Visible = prmbVisible
            ' End Frame
            GetFrame(Frame.Finish).Visible = prmbVisible
            ' Request/Response Frame
            GetFrame(Frame.ReqResponseHandler).Visible = prmbVisible
            ' MakeAllFramesVisible shows or hides all four group boxes; a new Frame value needs
            ' its own line here as well as a case in GetFrame.
            GetFrame(Frame.SerialKey).Visible = prmbVisible

        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "MakeAllFramesVisible, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: IsNextButtonEnabled()
    '  Desc: Contains business logic, determines whether the 'Next' button should be
    '        enabled, based on the 'Wizard'.
    ' ------------------------------------------------------------------------------------

    Public Function IsNextButtonEnabled() As Boolean
        Try
            ' Validate current frame against the end frame in the collection.
            If _CurrentFrame = _EndFrame Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "IsNextButtonEnabled, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: IsPreviousButtonEnabled()
    '  Desc: Contains business logic, determines whether the 'Previous' button should be
    '        enabled, based on the 'Wizard'.
    ' ------------------------------------------------------------------------------------

    Public Function IsPreviousButtonEnabled() As Boolean
        Try
            ' Do not allow the previous frame before the start frame.
            If _CurrentFrame = _StartFrame Then
                Return False
            ElseIf _CurrentFrame = _EndFrame Then
                Return False
            ElseIf (_CurrentFrame = Frame.ReqResponseHandler) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "IsPreviousButtonEnabled, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: NavigateToNextFrame()
    '  Desc: Navigates to the next presentation frame.
    ' ------------------------------------------------------------------------------------

    Public Function NavigateToNextFrame() As Boolean
        Try

            Dim i As Integer
            Dim bAllNotChecked As Boolean = True
            Dim sKey As String
            Dim sStr As String

            Select Case _CurrentFrame
                Case Frame.PackSelection

                    For i = 0 To _ActivationForm.clbPackList.Items.Count - 1
                        ' Any state other than Unchecked, including Indeterminate, counts as a
                        ' selection here. GenerateRequestCode includes only items that are fully
                        ' Checked.
                        If _ActivationForm.clbPackList.GetItemCheckState(i) <> CheckState.Unchecked Then
                            bAllNotChecked = False
                        End If
                    Next

                    If bAllNotChecked Then
                        MsgBox(Utils.GetString("SELECT_PACKS_TO_DEACTIVATE"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))
                        ShowFrame(Frame.PackSelection)
                    Else
                        'Frame as SerialKey and make it to handle next requestcode frame
                        ShowFrame(Frame.SerialKey)
                    End If

                    ' True is returned whether or not the step advanced; an empty selection just
                    ' reshows the pack list after the message.
                    Return True

                Case Frame.Finish
                    Return False
                Case Frame.ReqResponseHandler
                    'Response code
                    If RequestResponseValidate() = True Then
                        ShowFrame(Frame.Finish)
                        ' Offline runs already logged inside ShowFrame(Finish), so only the
                        ' non-offline case logs here, avoiding a duplicate log entry.
                        If _ActivationForm.rbOffline.Checked = False Then
                            Viewlog()
                        End If
                    Else
                        MsgBox(Utils.GetString("warningRes"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))
                    End If
                    Return True
                Case Frame.SerialKey
                    ' An empty serial key keeps the user on this step; ShowFrame reruns only to
                    ' refresh the step label.
                    If _ActivationForm.txtSerialkey.Text.Length < 1 Then
                        MsgBox(Utils.GetString("warningSerial"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))
                        ShowFrame(Frame.SerialKey)
                    Else
                        ' Online mode generates the request, sends it with IsOnlineActivated, and
                        ' validates the returned response in one click, going straight to Finish
                        ' on success.
                        If _ActivationForm.rbOnline.Checked = True Then
                            If _FileObj.IsFileEntryPresent("SerialKey") Then
                                sKey = _FileObj.ReadFileEntry("SerialKey")
                                ' Passing 1 selects text comparison, so the typed key must match
                                ' the stored "SerialKey" entry ignoring case. A mismatch only
                                ' shows a message and generates nothing.
                                If (StrComp(_ActivationForm.txtSerialkey.Text, sKey, 1) = 0) Then
                                    GenerateRequestCode()
                                    If IsOnlineActivated() Then
                                        _ActivationForm.Cursor = Cursors.WaitCursor
                                        If RequestResponseValidate() Then
                                            ShowFrame(Frame.Finish)
                                            Viewlog()
                                        Else
                                            _ActivationForm.tbResponse.Text = ""
                                            MsgBox(Utils.GetString("warningRes"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))
                                        End If
                                        _ActivationForm.Cursor = Cursors.Default
                                    End If
                                Else
                                    MsgBox(Utils.GetString("1002"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))

                                End If
                            Else
                                ' With no stored serial key, the typed key is used without
                                ' comparison. The sequence is otherwise identical to the
                                ' matching-key branch above.
                                GenerateRequestCode()
                                If IsOnlineActivated() Then
                                    _ActivationForm.Cursor = Cursors.WaitCursor
                                    If RequestResponseValidate() Then
                                        ShowFrame(Frame.Finish)
                                        Viewlog()
                                    Else
                                        _ActivationForm.tbResponse.Text = ""
                                        MsgBox(Utils.GetString("warningRes"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))
                                    End If
                                    _ActivationForm.Cursor = Cursors.Default
                                End If
                            End If
                        Else

                            ' Offline mode clears any old response, generates and stores the
                            ' request, then shows the request/response step so the user can
                            ' exchange the code manually.
                            _ActivationForm.tbResponse.Text = ""
                            If _FileObj.IsFileEntryPresent("SerialKey") Then
                                sKey = _FileObj.ReadFileEntry("SerialKey")
                                If (StrComp(_ActivationForm.txtSerialkey.Text, sKey, 1) = 0) Then
                                    _ActivationForm.tbResponse.Text = ""
                                    GenerateRequestCode()
                                    ShowFrame(Frame.ReqResponseHandler)
                                Else
                                    MsgBox(Utils.GetString("1002"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))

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
            _ActivationForm.Cursor = Cursors.Arrow
            Utils.LogException(CLASSNAME & "." & "NavigateToNextFrame, " & ex.Source, ex.Message, False)
        End Try
    End Function

    ''' <summary>
    ''' Sends the current request text to the online activation URL and copies the reply into
    ''' tbResponse. It returns True only when more than 10 characters come back; any exception
    ''' returns False with no log entry.
    ''' </summary>
    Public Function IsOnlineActivated() As Boolean
        Dim stream As System.IO.Stream
        Dim request As System.Net.WebRequest
        Dim response As System.Net.WebResponse
        Dim read As System.IO.StreamReader
        Dim iCount As Integer
        Dim sREQ As String
        Dim cBuffer(256) As Char
        Dim sResult As String
        Try
            sREQ = _ActivationForm.tbRequest.Text
            ' The request text is appended to the query string without URL encoding, so it is sent
            ' exactly as GenerateRequestCode produced it.
            request = System.Net.WebRequest.Create(Utils.OnlineActivationUrl & "?ClientInfo=" & sREQ)
            response = request.GetResponse()
            stream = response.GetResponseStream()
            read = New System.IO.StreamReader(stream)
            ' A single Read call takes at most 256 characters. A longer or chunked reply is
            ' truncated to what this first read returns.
            iCount = read.Read(cBuffer, 0, 256)
            sResult = New String(cBuffer, 0, iCount)
            If iCount > 0 Then _
                _ActivationForm.tbResponse.Text = sResult

            ' Reply length chooses the outcome: more than 10 characters is treated as a response
            ' code, exactly 4 is used as a resource key for the message shown, and anything else
            ' gets the generic INVALID_KEY message.
            If iCount > 10 Then
                Return True
            ElseIf iCount = 4 Then
                MsgBox(Utils.GetString(sResult), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))

                _ActivationForm.tbResponse.Text = ""
                _FileObj.DeleteFileEntry("ActivationRequest")
                Return False

            Else
                MsgBox(Utils.GetString("INVALID_KEY"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Utils.GetString(CStr(1026)))

                _ActivationForm.tbResponse.Text = ""
                _FileObj.DeleteFileEntry("ActivationRequest")
                Return False
            End If
        Catch ex As Exception
            _ActivationForm.Cursor = Cursors.Arrow
            Return False
        Finally
            ' The reader is closed on every path, including the early Returns and the exception
            ' path.
            If Not read Is Nothing Then
                read.Close()
                read = Nothing
            End If
        End Try

    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: NavigateToPreviousFrame()
    '  Desc: Navigates to the previous presentation frame.
    ' ------------------------------------------------------------------------------------

    Public Function NavigateToPreviousFrame() As Boolean
        Try
            ' Each step goes back one frame in enum order. PackSelection returns False because
            ' there is nothing before it; Finish goes back to the request/response step.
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
            Utils.LogException(CLASSNAME & "." & "IsOnlineActivated, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: GenerateRequestCode()
    '  Desc: Generates request code through function call
    '  Args
    ' ------------------------------------------------------------------------------------
    Public Function GenerateRequestCode() As Boolean
        ' Builds the request from the checked packs, the version, random parts and the serial key.
        ' It encrypts the result with Encrypt.EncryptRequestCode, shows it in tbRequest and stores
        ' it as "DeactivationRequest" for later validation and for resuming.
        Try
            Dim i, iPackIndex As Integer
            Dim sActPacks As String
            Dim cnt As Integer = 0
            Dim sbinary, sRequestCode As String
            Dim sSerialKey, sRandom As String
            Dim sVerNo(), strVersionNo As String

            ' Bits are only ever set, never cleared, so calling this twice without
            ' UpdatePackIndexes in between keeps flags from packs checked the first time.
            For i = 0 To _ActivationForm.clbPackList.Items.Count - 1
                If _ActivationForm.clbPackList.GetItemCheckState(i) = CheckState.Checked Then
                    ' Get the pack index from the pack repo.
                    iPackIndex = GetPackIndexFromPackRepo(_ActivationForm.clbPackList.Items(i))
                    ' Append the pack index to the end of the packbinary
                    AppendPackInfo(iPackIndex)
                End If
            Next i

            'Getting already activated packs

            sActPacks = Utils.BinarytoDecimal(_PackBinary)
            ' Utils.StringFiller is applied only when the decimal form is 19 characters or
            ' shorter, so longer values enter the request unchanged.
            If sActPacks.Length <= 19 Then
                sActPacks = Utils.StringFiller(sActPacks, 7, True)
            End If
            strVersionNo = Utils.GetBelrivoVersion()
            ' Only the first two version parts are used; for example, "4.7.2" gives "V47".
            ' RequestResponseValidate later turns the parsed form back into "4.7".
            sVerNo = strVersionNo.Split(".")
            _ValidateObj.gsVersionNo = "V" & sVerNo(0) & sVerNo(1)
            If _RandomStr = "" Then
                _RandomStr = Utils.RandomString(5, False)

            End If
            sSerialKey = _ActivationForm.txtSerialkey.Text
            ' Keys of 19 characters or fewer go through Utils.StringFiller with 19; longer keys
            ' are used as typed.
            If sSerialKey.Length <= 19 Then
                sSerialKey = Utils.StringFiller(sSerialKey, 19, False)
            End If
            sRandom = Utils.RandomString(7, False)
            ' The 7-character random string loses its third character and gets "0" inserted there.
            ' For example, "k3x9QpZ" becomes "k3" & "0" & "9QpZ" = "k309QpZ".
            sRandom = Left(sRandom, 2) & "0" & Right(sRandom, 4)
            ' Field order in the plain request is packs, version, session random part, serial key,
            ' then the trailing random part. The validation side parses these fields back, so the
            ' order must not change.
            sRequestCode = sActPacks & _ValidateObj.gsVersionNo & _RandomStr & sSerialKey & sRandom
            temp = _ValidateObj.gsVersionNo & _RandomStr & sSerialKey & sActPacks & sRandom
            If _EncObj Is Nothing Then
                _EncObj = New Encrypt
            End If
            temp = _EncObj.EncryptResponseCode(temp)
            sbinary = _EncObj.EncryptRequestCode(sRequestCode, 48)

            _ActivationForm.tbRequest.Text = sbinary
            ' Persisting the request lets IsRequestGenerated resume the wizard later and lets
            ' RequestResponseValidate read the exact request that was issued.
            _FileObj.UpdateFileEntry("DeactivationRequest", sbinary)
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "GenerateRequestCode, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: RequestResponseValidate()
    '  Desc: Validation of Request Code and Response Code
    '  Args
    ' ------------------------------------------------------------------------------------
    Public Function RequestResponseValidate() As Boolean
        ' Returns True only when every nested check passes; otherwise it stays False. Either way
        ' the final all-packs check runs afterwards unless an exception is thrown first.
        Dim EncObj As New Encrypt
        Dim i As Integer
        Dim sReqPacks, sActPacks, sRespond, sReqvar, sRand As String
        Try
            ' CheckValidRequestCodeFormat parses the stored request into the req* fields of
            ' _ValidateObj; CheckValidResponseCodeFormat below fills the gs* fields from the
            ' response. The comparisons that follow rely on both having run.
            If _ValidateObj.CheckValidRequestCodeFormat(_FileObj.ReadFileEntry("DeactivationRequest")) Then
                sReqPacks = Utils.DecialtoBinary(CLng(_ValidateObj.reqPacksKey))
                sRespond = _ActivationForm.tbResponse.Text
                If _ValidateObj.CheckValidResponseCodeFormat(sRespond) Then
                    ' The third character of the parsed unused code must be 0; any other digit
                    ' rejects the response. A non-numeric character makes CInt throw, and that
                    ' exception is logged.
                    If CInt(Mid(_ValidateObj.gsUnusedCode, 3, 1)) = 0 Then
                        If StrComp(_ValidateObj.gsSerialKey, _ValidateObj.reqSerialKey, CompareMethod.Binary) = 0 Then
                            ' The parsed version such as "V47" becomes "47" and then "4.7". The
                            ' ">=" below is a string comparison, so "4.8" passes and "4.6" fails.
                            _ValidateObj.gsVersionNo = _ValidateObj.gsVersionNo.Remove(0, 1)
                            _ValidateObj.gsVersionNo = _ValidateObj.gsVersionNo.Insert(1, ".")

                            If _ValidateObj.gsVersionNo >= "4.7" Then
                                ' Only characters 4 to 8 of the two random keys must match; the
                                ' rest of each key is not compared.
                                If StrComp(Mid(_ValidateObj.gsRandomKey, 4, 5), Mid(_ValidateObj.reqRandomKey, 4, 5), CompareMethod.Binary) = 0 Then
                                    ' Resets _PackBinary and reloads _PackInfoArr, so the
                                    ' index-to-name mapping used below is current. _InvalidRequest
                                    ' is cleared here; _ValidRequest keeps earlier entries.
                                    UpdatePackIndexes()
                                    sActPacks = Utils.DecialtoBinary(CLng(_ValidateObj.gsPacksKey))
                                    _InvalidRequest = ""
                                    RequestResponseValidate = True

                                    sRand = Utils.RandomString(5, True)
                                    ' A fresh 5-character session value is written to both stores,
                                    ' and the stored request is removed so the next start begins
                                    ' at pack selection.
                                    _FileObj.UpdatePyramidFileEntry("SessionID", sRand)
                                    _FileObj.UpdateFileEntry("SessionID", sRand)
                                    If _FileObj.IsFileEntryPresent("DeactivationRequest") Then _FileObj.DeleteFileEntry("DeactivationRequest")
                                    ' Bit position i (1-based) of the requested packs matches pack
                                    ' index i - 1. A pack is deactivated only when set in both the
                                    ' request and the response; requested packs missing from the
                                    ' response are recorded as not deactivated.
                                    For i = 1 To Len(sReqPacks) - 1


                                        If Mid(sReqPacks, i, 1) = 1 Then
                                            If Mid(sActPacks, i, 1) = 1 Then

                                                ' Bit positions 1 and 9 (pack indexes 0 and 8) also
                                                ' trigger FileManager.ReplaceRegularToTrialFile
                                                ' before the pack is deactivated.
                                                If i = 1 Or i = 9 Then
                                                    _FileObj.ReplaceRegularToTrialFile()

                                                End If
                                                ' The shared Utils.DeleteFile is called here, not
                                                ' this class's DeleteFile method, so changing that
                                                ' method does not affect this step.
                                                Utils.DeleteFile(_PackInfoArr(i - 1))
                                                Dim sDeactivated As String = "False"
                                                _FileObj.UpdateFileEntry(_PackInfoArr(i - 1), sDeactivated)
                                                If _ValidRequest = Nothing Then
                                                    _ValidRequest = _PackInfoArr(i - 1)
                                                Else
                                                    _ValidRequest = _ValidRequest & "," & _PackInfoArr(i - 1)
                                                End If

                                                _FileObj.UpdateFileEntry(_PackInfoArr(i - 1), sDeactivated)

                                            Else
                                                If _InvalidRequest = Nothing Then
                                                    _InvalidRequest = _PackInfoArr(i - 1)
                                                Else
                                                    _InvalidRequest = _InvalidRequest & "," & _PackInfoArr(i - 1)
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

            ' This runs after every call that does not throw, even when validation failed. If
            ' ReadAllPacksStatus(False) reports true, the stored serial key is removed.
            If _FileObj.ReadAllPacksStatus(False) Then
                _FileObj.DeleteFileEntry("SerialKey")
            End If

        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "RequestResponseValidate, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: DeleteFile()
    '  Desc: Deletes the pack's text file if it exists
    '  Args
    '        prmsFileName   [IN]  String  Name of the file
    ' ------------------------------------------------------------------------------------
    Public Function DeleteFile(ByVal prmsFileName As String)
        ' Deletes a .txt file named after the pack from a fixed temporary folder if it exists; a
        ' missing file is simply skipped.
        Dim strFile As String
        Dim strFileName As String
        Try
            strFileName = "c:\temp\"
            strFile = strFileName & prmsFileName & ".txt"

            If System.IO.File.Exists(strFile) Then
                System.IO.File.Delete(strFile)
            End If
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "DeleteFile, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: UpdatePackIndexes()
    '  Desc: Updates the member variable _PackInfoArr with the full Pack Info 
    '        from the configuration file.
    '  Args
    ' ------------------------------------------------------------------------------------
    Public Function UpdatePackIndexes()
        Try
            ' Twenty-three zeros, one flag per possible pack index. AppendPackInfo can set indexes
            ' 0 to 22; a larger index makes Substring throw, and that exception is logged.
            _PackBinary = "00000000000000000000000"
            _PackInfoArr = _Utils.XmlReaderForPacks()
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "UpdatePackIndexes, " & ex.Source, ex.Message, False)

        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: GetPackIndexFromPackRepo()
    '  Desc: Searches the Pack Info Array and returns the pack index by matching the pack name.
    '  Args
    '        prmsPackName   [IN]  String     Pack Name
    ' ------------------------------------------------------------------------------------
    Public Function GetPackIndexFromPackRepo(ByVal prmsPackName As String) As Integer
        Dim i As Integer
        Try
            ' The display label from FillListBox is mapped back to the internal name before
            ' searching. Matching then ignores case and surrounding spaces.
            If StrComp(prmsPackName, "Belrivo Software (Required) with included Essential Pack", CompareMethod.Text) = 0 Then
                prmsPackName = "Belrivo Software (Required) with included core pack"
            End If
            ' When no name matches, or an exception occurs, the function returns 0, the same index
            ' as the first pack.
            For i = 0 To _PackInfoArr.Length - 1
                If Trim(LCase(_PackInfoArr(i))) = Trim(LCase(prmsPackName)) Then
                    Return i
                End If
            Next i
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "GetPackIndexFromPackRepo, " & ex.Source, ex.Message, False)
        End Try
    End Function
    ' ------------------------------------------------------------------------------------
    '  Name: AppendPackInfo()
    '  Desc: Sets the flag for the given pack index in the member variable _PackBinary.
    '  Args
    '        prmiPackIndex   [IN]  Integer     Pack Index
    ' ------------------------------------------------------------------------------------
    Public Function AppendPackInfo(ByVal prmiPackIndex As Integer)
        Try
            ' Replaces the character at the given index with "1". For example, index 2 on all
            ' zeros gives "001" followed by twenty zeros.
            Dim FirstPart As String = _PackBinary.Substring(0, prmiPackIndex)
            Dim SecondPart As String = _PackBinary.Substring((prmiPackIndex + 1))

            _PackBinary = FirstPart + "1" + SecondPart
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & "AppendPackInfo, " & ex.Source, ex.Message, False)
        End Try
    End Function

    ''' <summary>
    ''' Appends to the shared log file in the common application data folder, creating it if
    ''' missing. It writes a header with local time and time zone, the parsed serial key, then one
    ''' line per pack listed in _ValidRequest and _InvalidRequest. Errors here are not caught inside
    ''' the method.
    ''' </summary>
    Public Function Viewlog() As Boolean

        Dim writer As System.IO.StreamWriter
        Dim logfile As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Belrivo\" + "License_ViewLog.txt"
        Dim sTimeStamp As String
        Dim i As Integer
        Dim ArrValid() As String
        Dim arrInvalid() As String

        If System.IO.File.Exists(logfile) Then
            writer = System.IO.File.AppendText(logfile)
        Else
            writer = System.IO.File.CreateText(logfile)
        End If
        ' The date is built as day/month/year without zero padding, for example 5/3/2024, followed
        ' by the short time string.
        sTimeStamp = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & DateTime.Now.ToShortTimeString
        sTimeStamp = sTimeStamp & " {" & System.TimeZone.CurrentTimeZone.StandardName & "}"
        writer.WriteLine("====================================================================" & vbCrLf)
        writer.WriteLine("Belrivo Deactivation Log" & vbCrLf)
        writer.WriteLine("Log creation occured on: " & sTimeStamp)
        writer.WriteLine("Type: Deactivation")
        writer.WriteLine("Your Serial Key is: " & _ValidateObj.gsSerialKey & vbCrLf)


        ' Empty or unset lists are skipped. The internal core pack name is rewritten to its
        ' display label, matching what FillListBox showed.
        If _ValidRequest <> "" Then
            ArrValid = _ValidRequest.Split(",")
            For i = 0 To ArrValid.Length - 1
                If StrComp("Belrivo Software (Required) with included core pack", ArrValid(i), CompareMethod.Text) = 0 Then
                    writer.WriteLine("Belrivo Software (Required) with included Essential Pack" & ": Deactivated ")
                Else
                    writer.WriteLine(ArrValid(i) & ": Deactivated ")
                End If
            Next i
        End If
        If _InvalidRequest <> "" Then
            arrInvalid = _InvalidRequest.Split(",")
            For i = 0 To arrInvalid.Length - 1
                If StrComp("Belrivo Software (Required) with included core pack", arrInvalid(i), CompareMethod.Text) = 0 Then
                    writer.WriteLine("Belrivo Software (Required) with included Essential Pack" & ": Not Deactivated ")
                Else
                    writer.WriteLine(arrInvalid(i) & ": Not Deactivated ")
                End If
            Next i
        End If
        writer.Close()
        writer = Nothing
    End Function
End Class
