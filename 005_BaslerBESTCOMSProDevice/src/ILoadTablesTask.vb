Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Start begins loading, and each stage is reported through Progress with a LoaderState. Cancel
''' only informs the task. The Complete event is where the final state arrives. The task inherits
''' IDisposable, so it must be disposed after use.
''' </summary>
Public Interface ILoadTablesTask
    Inherits IDisposable

#Region "Events"
    ''' <summary>
    ''' Describes a method that deals with reporting the progress of the loader
    ''' </summary>
    ''' <param name="sender">Object that reports the event</param>
    ''' <param name="state">LoaderState description of event</param>
    Event Progress(sender As ILoadTablesTask, state As LoaderState)

    ''' <summary>
    ''' Describes a method that deals with the load tables task completing. 
    ''' </summary>
    Event Complete(sender As ILoadTablesTask, state As LoaderState)

    ''' <summary>
    ''' Describes a method that is used to ask the user how to handle a particular situation
    ''' </summary>
    ''' <param name="sender">Object that asked the question</param>
    ''' <param name="caption">Title of message</param>
    ''' <param name="message">Question to ask</param>
    ''' <param name="icon">Icon to display by question</param>
    Event ShowMessage(ByVal sender As ILoadTablesTask, ByVal caption As String, ByVal message As String, ByVal icon As MessageBoxIcon)
#End Region


    ''' <summary>
    ''' Informs the load tables task that it is to be cancelled.
    ''' </summary>
    Sub Cancel()

    ''' <summary>
    ''' Starts the Load tables process.
    ''' </summary>
    Sub Start()

End Interface
