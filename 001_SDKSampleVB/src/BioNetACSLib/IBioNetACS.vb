' Declares the capture and enrollment notifications as four delegates and an interface. Each
' interface event is paired with a Fire_ method that takes the same arguments, so code holding
' only the interface can raise it.
Namespace BioNetACSLib
Public Delegate Sub Event_CaptureEnd(ByVal index As Integer, ByVal tmpImage As Byte())
Public Delegate Sub Event_CaptureStart(ByVal beginIndex As Integer)
Public Delegate Sub Event_EnrollEnd(ByVal captureImageCount As Integer, ByVal resultFeatureCount As Integer)
Public Delegate Sub Event_EnrollStart()

Public Interface IBioNetACS

    Event CaptureStart(ByVal beginIndex As Integer)
    Event EnrollStart()
    Event EnrollEnd(ByVal captureImageCount As Integer, ByVal resultFeatureCount As Integer)
    ''' <summary>
    ''' tmpImage carries the captured image bytes for the capture numbered by index.
    ''' </summary>
    Event CaptureEnd(ByVal index As Integer, ByVal tmpImage As Byte())

    Sub Fire_CaptureStart(ByVal beginIndex As Integer)
    Sub Fire_EnrollStart()
    Sub Fire_EnrollEnd(ByVal captureImageCount As Integer, ByVal resultFeatureCount As Integer)
    Sub Fire_CaptureEnd(ByVal index As Integer, ByVal tmpImage As Byte())
End Interface
End Namespace
