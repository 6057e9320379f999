''' <summary>
''' State that MiscMenu hands the learning theory wizard before it starts it.
''' </summary>
Public Class Utils
    ''' <summary>The media explorer's tree of packs, categories and interaction models (Tag: Interactivity).</summary>
    Public Shared mgTvExplorer As TreeView
    ''' <summary>The theory that ModifyLearningTheory opens.</summary>
    Public Shared mgstrSelectedTheory As String
    ''' <summary>True while a theory is modified, False while a new one is added.</summary>
    Public Shared mgblnIsTheoryModified As Boolean
End Class
