''' <summary>
''' The add-in's globals, as VSTO's generated code holds them: the add-in object, the factory the
''' host hands in, and the add-in's ribbons.
''' </summary>
Friend NotInheritable Class Globals

    Private Shared _ThisAddIn As ThisAddIn
    Private Shared _factory As Microsoft.Office.Tools.Excel.ApplicationFactory
    Private Shared _ThisRibbonCollection As ThisRibbonCollection

    ''' <summary>
    ''' The private constructor keeps the class from being instantiated; every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Set once: the first assignment stands for the process, and any later one throws
    ''' NotSupportedException, even when it passes the same object.
    ''' </summary>
    Friend Shared Property ThisAddIn() As ThisAddIn
        Get
            Return _ThisAddIn
        End Get
        Set(ByVal value As ThisAddIn)
            If (_ThisAddIn Is Nothing) Then
                _ThisAddIn = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same set-once rule as ThisAddIn.
    ''' </summary>
    Friend Shared Property Factory() As Microsoft.Office.Tools.Excel.ApplicationFactory
        Get
            Return _factory
        End Get
        Set(ByVal value As Microsoft.Office.Tools.Excel.ApplicationFactory)
            If (_factory Is Nothing) Then
                _factory = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Built on first read from the factory's ribbon factory, so Factory must be assigned before
    ''' Ribbons is read; later reads return the same collection.
    ''' </summary>
    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            If (_ThisRibbonCollection Is Nothing) Then
                _ThisRibbonCollection = New ThisRibbonCollection(_factory.GetRibbonFactory())
            End If
            Return _ThisRibbonCollection
        End Get
    End Property
End Class
