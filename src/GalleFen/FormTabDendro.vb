Namespace GalleFen

    ' The dendrogram window of the cluster analyses (ExportForm.Clustering, MainForm9.ProfileAnalysis). The callers set
    ' the source (DataTools.ClusterSource, DendroMode, ProfileMode) before it opens and reset them
    ' after. The window lets the user choose the cut level (DataTools.SelectionLevel) and whether
    ' outliers are explained (DataTools.ExplainOutliers).
    Partial Friend Class FormTabDendro

        Private Sub FormTabDendro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            If DataTools.SelectionLevel >= LevelBox.Minimum And DataTools.SelectionLevel <= LevelBox.Maximum Then LevelBox.Value = DataTools.SelectionLevel
            OutliersCheck.Checked = DataTools.ExplainOutliers
        End Sub

        Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
            DataTools.SelectionLevel = CInt(LevelBox.Value)
            DataTools.ExplainOutliers = OutliersCheck.Checked
            Me.Close()
        End Sub

        Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
            Me.Close()
        End Sub

    End Class

End Namespace
