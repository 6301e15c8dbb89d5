' Serves as the launcher window for a set of sample forms. Main starts a Windows Forms message
' loop on a new instance. Each link handler here that has a Handles clause builds one sample form,
' shows it modally and disposes it once it closes. ShowDialog blocks until the sample closes, so
' only one sample is open at a time and the launcher can't be used in the meantime. The handlers
' share no state; each click creates a fresh form, so nothing a sample changes carries over to its
' next launch. Closing the launcher makes Application.Run return, which ends the program.
Partial Public Class StartUp

    ''' <summary>
    ''' STAThread puts the main thread in a single-threaded apartment, which Windows Forms needs for
    ''' COM-based features such as the clipboard and common dialogs. Run shows the form and pumps
    ''' messages until that form closes, after which Main returns and the process exits.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New StartUp())
    End Sub

    ''' <summary>
    ''' The controls that the handlers below refer to are created by InitializeComponent, so any
    ''' code that touches them must come after that call. Each Handles clause attaches to its
    ''' WithEvents field when that field is assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnGeometricFunctionsApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#Region "Rendering"

    ''' <summary>
    ''' The sample is built fresh and shown with ShowDialog, which blocks this handler until the
    ''' user closes it. A closed modal form is only hidden, not disposed, so Dispose is called
    ''' explicitly to free its window handles and controls. Every sample launcher below repeats this
    ''' create, show and dispose cycle.
    ''' </summary>
    Private Sub lnkValueRenderer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkValueRenderer.LinkClicked
        Dim sample As New ValueRenderersApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkClassBreakRenderer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkClassBreakRenderer.LinkClicked
        Dim sample As New ClassBreakRenderersApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkLabelValueRenderer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLabelValueRenderer.LinkClicked
        Dim sample As New LabelValueRenderersApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkSymbolCollections_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSymbolCollections.LinkClicked
        Dim sample As New SymbolCollectionApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkCustomRenderer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCustomRenderer.LinkClicked
        Dim sample As New CustomSymbolsApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkMultipleRenderers_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMultipleRenderers.LinkClicked
        Dim sample As New MultipleRenderers
        sample.ShowDialog()
        sample.Dispose()
    End Sub

#End Region

#Region "Geometry"

    Private Sub lnkCrossings_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub lnkTransformation_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub lnkRelationships_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    ''' <summary>
    ''' The form is held only in a local variable, so once Dispose runs nothing else refers to it
    ''' and a later click starts a new instance.
    ''' </summary>
    Private Sub lnkInformation_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkInformation.LinkClicked
        Dim sample As New ShapesInfoApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkDistance_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

#End Region

#Region "Layers"

    ''' <summary>
    ''' Each click gets its own form instance, so opening the layer information sample twice starts
    ''' from its initial state both times.
    ''' </summary>
    Private Sub lnkLayerInformation_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLayerInformation.LinkClicked
        Dim sample As New LayerInfoApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkSelected_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub lnkLayerDescription_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLayerDescription.LinkClicked
        Dim sample As New LayerDescriptionApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkShapesFromLayer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub lnkShapesFromTable_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkShapesFromTable.LinkClicked
        Dim sample As New ShapesFromTable
        sample.ShowDialog()
        sample.Dispose()
    End Sub

#End Region

#Region "Query"

    Private Sub lnkXMLShapes_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub lnkTrackShapes_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub lnkSpatialQuery_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub lnkDistanceQuery_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    ''' <summary>
    ''' While this sample is open, the launcher's links don't respond, because ShowDialog disables
    ''' the other windows of the thread until the dialog closes.
    ''' </summary>
    Private Sub lnkSQLQuery_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSQLQuery.LinkClicked
        Dim sample As New SQLApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkCombinationQuery_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

#End Region

#Region "Misc"

    ''' <summary>
    ''' The thresholds link launches an instance of BaseSampleApp through the same modal cycle as
    ''' the other samples.
    ''' </summary>
    Private Sub lnkThresholds_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkThresholds.LinkClicked
        Dim sample As New BaseSampleApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkMapEvents_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub lnkMapLocator_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Dispose runs only after ShowDialog returns, so the street map form stays alive for as long
    ''' as the user keeps it open.
    ''' </summary>
    Private Sub lnkStreetMap_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkStreetMap.LinkClicked
        Dim sample As New StreetMapApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkImageLayer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkImageLayer.LinkClicked
        Dim sample As New ImageApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkSimpleSample_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSimpleSample.LinkClicked
        Dim sample As New SimpleSample
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkZooming_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkZooming.LinkClicked
        Dim sample As New ZoomingApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    Private Sub lnkUnion_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

#End Region

    ''' <summary>
    ''' The geocoder link sits outside the regions but uses the same modal pattern. Dispose follows
    ''' ShowDialog because a closed dialog isn't disposed automatically.
    ''' </summary>
    Private Sub lnkGeoCoder_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGeoCoder.LinkClicked
        Dim sample As New GeoCoderApp
        sample.ShowDialog()
        sample.Dispose()
    End Sub

    ''' <summary>
    ''' Closing the launcher ends the message loop started in Main, so this quits the program. It
    ''' can't fire while a sample is open, because the modal dialog keeps this window disabled.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Process.Start is given a web address rather than a program. The shell's handler for web
    ''' links opens the page, and the call returns without waiting for it to load.
    ''' </summary>
    Private Sub lnkSpatialQueryMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/SpatialQuery.htm")
    End Sub

    ''' <summary>
    ''' This distance query page is a different page from the shape distance page opened further
    ''' down.
    ''' </summary>
    Private Sub lnkDistanceQueryMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/DistanceQuery.htm")
    End Sub

    Private Sub lnkSQLQueryMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/SQLQuery.htm")
    End Sub

    Private Sub lnkCombinationQueryMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/CombinationQuery.htm")
    End Sub

    Private Sub lnkXMLShapesMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/XMLShapes.htm")
    End Sub

    ''' <summary>
    ''' The crossing link opens the intersections page, so the link name and the page name don't
    ''' match; search by page name when updating it.
    ''' </summary>
    Private Sub lnkCrossingMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/Intersections.htm")
    End Sub

    Private Sub lnkTransformationMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/Transformation.htm")
    End Sub

    Private Sub lnkRelationshipsMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/Relationships.htm")
    End Sub

    ''' <summary>
    ''' This opens the shape distance page, which is separate from the distance query page above.
    ''' </summary>
    Private Sub lnkDistanceMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/ShapeDistance.htm")
    End Sub

    Private Sub lnkMapLocatorMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/MapLocator.htm")
    End Sub

    Private Sub lnkLayerInformationMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/LayerInfo.htm")
    End Sub

    ''' <summary>
    ''' Like the other movie handlers, this only starts the page and returns. Any exception from
    ''' Process.Start, such as having no handler for the address, isn't caught here and propagates
    ''' out of the event handler.
    ''' </summary>
    Private Sub lnkSelectedMovie_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://samples.example/movies/SelectedShapes.htm")
    End Sub

End Class
