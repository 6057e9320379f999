Imports RaptivityObjects

''' <summary>
''' The learning theory wizard: the theory's name and description, its stages, and for the stage
''' selected the interaction models ticked in a copy of the media explorer's tree.
''' </summary>
Public Class frmLTWizard
    Inherits Form

#Region " Controls "
    Private txtName As New TextBox
    Private txtDescription As New TextBox
    Private txtStage As New TextBox
    Private WithEvents btnAddStage As New Button
    Private WithEvents btnRemoveStage As New Button
    Private WithEvents lstStages As New ListBox
    Private WithEvents trvModels As New TreeView
    Private WithEvents btnOK As New Button
    Private btnCancel As New Button
#End Region

    ''' <summary>
    ''' Stages in the order of lstStages: list box item i and element i here are the same stage,
    ''' which is what lets each handler index both with lstStages.SelectedIndex; adding and removing
    ''' always touch both.
    ''' </summary>
    Private mobjStages As New List(Of Category)
    ''' <summary>
    ''' True only while ShowStageModels sets ticks from a stage's data, so trvModels_AfterCheck
    ''' ignores those changes instead of writing them back into the stage.
    ''' </summary>
    Private mblnFilling As Boolean

    ''' <summary>
    ''' Cancel closes the dialog through its DialogResult, but OK has none, so Enter or a click
    ''' closes it only once btnOK_Click accepts the input.
    ''' </summary>
    Public Sub New()
        Text = "Learning Theory"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(560, 420)
        AddLabel("Name", 12, 12)
        Place(txtName, 110, 10, 430, 20)
        AddLabel("Description", 12, 40)
        Place(txtDescription, 110, 38, 430, 20)
        AddLabel("Stages", 12, 70)
        Place(txtStage, 12, 90, 150, 20)
        Place(btnAddStage, 166, 89, 70, 23)
        btnAddStage.Text = "Add"
        Place(lstStages, 12, 118, 224, 246)
        Place(btnRemoveStage, 12, 370, 90, 23)
        btnRemoveStage.Text = "Remove"
        AddLabel("Interaction models of the stage", 250, 70)
        Place(trvModels, 250, 90, 290, 274)
        trvModels.CheckBoxes = True
        Place(btnOK, 384, 385, 75, 23)
        btnOK.Text = "OK"
        Place(btnCancel, 465, 385, 75, 23)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Private Sub AddLabel(ByVal pstrText As String, ByVal x As Integer, ByVal y As Integer)
        Dim lbl As New Label
        lbl.AutoSize = True
        lbl.Text = pstrText
        lbl.Location = New Point(x, y)
        Controls.Add(lbl)
    End Sub

    Private Sub Place(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        ctl.SetBounds(x, y, w, h)
        Controls.Add(ctl)
    End Sub

#Region " Properties "
    Public ReadOnly Property TheoryName() As String
        Get
            Return txtName.Text.Trim()
        End Get
    End Property

    Public ReadOnly Property TheoryDescription() As String
        Get
            Return txtDescription.Text.Trim()
        End Get
    End Property

    Public ReadOnly Property Stages() As List(Of Category)
        Get
            Return mobjStages
        End Get
    End Property
#End Region

    ''' <summary>Copies the explorer's tree; its interaction model nodes carry an Interactivity in their Tag.</summary>
    Public Sub LoadExplorerTree(ByVal ptrvExplorer As TreeView)
        ' With no tree the models pane stays empty, so no model can be ticked.
        If ptrvExplorer Is Nothing Then Exit Sub
        For Each objNode As TreeNode In ptrvExplorer.Nodes
            ' Clones, so ticks made here never change the explorer's own nodes; a cloned node
            ' keeps its Tag, which is how the ticking code finds the Interactivity behind it.
            trvModels.Nodes.Add(CType(objNode.Clone(), TreeNode))
        Next
    End Sub

    ''' <summary>
    ''' Call after LoadExplorerTree: selecting the first stage at the end ticks that stage's models
    ''' in the tree as it then stands. Stages are appended in the theory's order, keeping list box
    ''' and mobjStages aligned.
    ''' </summary>
    Public Sub LoadTheory(ByVal pobjTheory As Pack)
        txtName.Text = pobjTheory.Name
        txtDescription.Text = pobjTheory.Description
        For Each objStage As Category In pobjTheory.Categories
            mobjStages.Add(objStage)
            lstStages.Items.Add(objStage.Name)
        Next
        If lstStages.Items.Count > 0 Then lstStages.SelectedIndex = 0
    End Sub

    Private Sub btnAddStage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddStage.Click
        ' Blank names and names already listed are ignored; the check uses the trimmed text and is
        ' case-sensitive, so "Review" and "review" can both exist.
        If txtStage.Text.Trim() = "" OrElse lstStages.Items.Contains(txtStage.Text.Trim()) Then Exit Sub
        Dim objStage As New Category
        objStage.Name = txtStage.Text.Trim()
        objStage.Description = ""
        mobjStages.Add(objStage)
        lstStages.Items.Add(objStage.Name)
        ' Selecting the new stage runs ShowStageModels, which clears every tick because the stage
        ' starts with no models.
        lstStages.SelectedIndex = lstStages.Items.Count - 1
        txtStage.Clear()
    End Sub

    Private Sub btnRemoveStage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveStage.Click
        If lstStages.SelectedIndex < 0 Then Exit Sub
        ' Both lists are shortened at the same index while it is still the selected one, keeping
        ' them aligned; the tree is then redrawn for whatever the list box selects afterwards.
        mobjStages.RemoveAt(lstStages.SelectedIndex)
        lstStages.Items.RemoveAt(lstStages.SelectedIndex)
        ShowStageModels()
    End Sub

    Private Sub lstStages_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstStages.SelectedIndexChanged
        ShowStageModels()
    End Sub

    ''' <summary>Ticks the models of the selected stage, matched by pack and name.</summary>
    Private Sub ShowStageModels()
        mblnFilling = True
        For Each objNode As TreeNode In AllNodes(trvModels.Nodes)
            Dim objModel As Interactivity = TryCast(objNode.Tag, Interactivity)
            ' Pack and category nodes carry no Interactivity and so end unticked; a model node is
            ' ticked only when a stage is selected and that stage holds a model of the same name
            ' and pack.
            objNode.Checked = objModel IsNot Nothing AndAlso lstStages.SelectedIndex >= 0 AndAlso IndexOfModel(mobjStages(lstStages.SelectedIndex), objModel) >= 0
        Next
        mblnFilling = False
    End Sub

    Private Sub trvModels_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvModels.AfterCheck
        Dim objModel As Interactivity = TryCast(e.Node.Tag, Interactivity)
        If mblnFilling OrElse objModel Is Nothing Then Exit Sub
        If lstStages.SelectedIndex < 0 Then
            ' With no stage selected a tick has nowhere to be stored, so it is undone.
            e.Node.Checked = False
            Exit Sub
        End If
        Dim objStage As Category = mobjStages(lstStages.SelectedIndex)
        Dim intIndex As Integer = IndexOfModel(objStage, objModel)
        ' Adds only if absent and removes only if present, so a stage never holds the same model
        ' twice; the object added is the one in the node's Tag.
        If e.Node.Checked AndAlso intIndex < 0 Then objStage.Interactivities.Add(objModel)
        If Not e.Node.Checked AndAlso intIndex >= 0 Then objStage.Interactivities.RemoveAt(intIndex)
    End Sub

    Private Function IndexOfModel(ByVal pobjStage As Category, ByVal pobjModel As Interactivity) As Integer
        ' Matching by name and pack, not by object, lets a model loaded with the theory match its
        ' tree node even when they are different objects: "Quiz" of pack A matches "Quiz" of pack
        ' A, not of pack B. Gives -1 when none matches.
        Return pobjStage.Interactivities.FindIndex(Function(m) m.Name = pobjModel.Name AndAlso m.PackName = pobjModel.PackName)
    End Function

    Private Function AllNodes(ByVal pobjNodes As TreeNodeCollection) As List(Of TreeNode)
        Dim objAll As New List(Of TreeNode)
        For Each objNode As TreeNode In pobjNodes
            objAll.Add(objNode)
            objAll.AddRange(AllNodes(objNode.Nodes))
        Next
        Return objAll
    End Function

    ''' <summary>A theory needs a name and at least one stage holding an interaction model.</summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Stages without models are allowed as long as one stage has a model; on failure
        ' DialogResult stays unset, so the dialog remains open.
        If TheoryName = "" OrElse Not mobjStages.Exists(Function(s) s.Interactivities.Count > 0) Then
            MessageBox.Show("Give the theory a name and at least one stage with an interaction model.", Text)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
    End Sub

End Class
