' Once the designer has built the controls, the constructor fills each minimum/maximum combo-box
' pair of this options form with numeric choice lists.
Partial Public Class OptionsAssistant

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.cbCompTestMin.Items.AddRange(ObjectList.GetIntegerList(0, 200, 5).ToArray)
        Me.cbCompTestMax.Items.AddRange(ObjectList.GetIntegerList(0, 200, 5).ToArray)

        Me.cbResolutionMin.Items.AddRange(ObjectList.GetIntegerList(100000, 300000, 10000).ToArray)
        Me.cbResolutionMax.Items.AddRange(ObjectList.GetIntegerList(100000, 300000, 10000).ToArray)

        Me.cbBitrateMin.Items.AddRange(ObjectList.GetIntegerList(100, 4000, 100).ToArray)
        Me.cbBitrateMax.Items.AddRange(ObjectList.GetIntegerList(100, 4000, 100).ToArray)

        ' This pair gets Single values from GetSingleList rather than integers.
        Me.cbARErrorMin.Items.AddRange(ObjectList.GetSingleList(-5, 5, 0.2, 1).ToArray)
        Me.cbARErrorMax.Items.AddRange(ObjectList.GetSingleList(-5, 5, 0.2, 1).ToArray)
    End Sub

End Class
