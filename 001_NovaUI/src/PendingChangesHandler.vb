' Decides what happens to unsaved edits. It asks the user through a supplied dialog callback, then
' validates and writes, reloads or cancels, and reports the outcome as a PendingChangesResult. All
' four callbacks are fixed at construction; only the dialog can be replaced for a single call.
Imports System.Windows.Forms
Imports NV.Tools
Imports NV.Tools.Extensions


Public Class PendingChangesHandler

	Private ReadOnly _messageBoxHandler As Func(Of DialogResult)
	Private ReadOnly _checkDataHandler As Func(Of Boolean)
	Private ReadOnly _readDataHandler As Action
	Private ReadOnly _writeDataHandler As Action

	Public Sub New(messageBoxHandler As Func(Of DialogResult), checkDataHandler As Func(Of Boolean),
		readDataHandler As Action, writeDataHandler As Action)

		messageBoxHandler.Check4ArgumentNull("messageBoxHandler", Nothing)
		checkDataHandler.Check4ArgumentNull("checkDataHandler", Nothing)
		readDataHandler.Check4ArgumentNull("readDataHandler", Nothing)
		writeDataHandler.Check4ArgumentNull("writeDataHandler", Nothing)

		Me._messageBoxHandler = messageBoxHandler
		Me._checkDataHandler = checkDataHandler
		Me._readDataHandler = readDataHandler
		Me._writeDataHandler = writeDataHandler

	End Sub

	Public Function HandleChanges(isChanged As Boolean, isNewRecord As Boolean,
		Optional messageBoxHandlerOverride As Func(Of DialogResult) = Nothing, Optional readDataOnDiscardChanges As Boolean = True) As PendingChangesResult

		' The user is asked nothing when the record is neither changed nor new.
		If (Not isChanged AndAlso Not isNewRecord) Then Return PendingChangesResult.DataUnchanged

		Dim mboxHandler As Func(Of DialogResult) = Me._messageBoxHandler
		If (Not messageBoxHandlerOverride Is Nothing) Then mboxHandler = messageBoxHandlerOverride

		Dim mboxResult As DialogResult
		mboxResult = mboxHandler.Invoke

		Select Case mboxResult
			Case DialogResult.Yes
				' If the user answers Yes but validation fails, nothing is written and the result
				' is ActionCancelled.
				If Me._checkDataHandler.Invoke Then
					Me._writeDataHandler.Invoke
					Return PendingChangesResult.ChangesSavedSucessfully
				Else
					Return PendingChangesResult.ActionCancelled
				End If
			Case DialogResult.No
				' A new record is never reloaded on discard, and reloading is also skipped when
				' the caller passes False.
				If (readDataOnDiscardChanges AndAlso Not isNewRecord) Then Me._readDataHandler.Invoke
				Return PendingChangesResult.ChangesDiscarded
			Case DialogResult.Cancel
				Return PendingChangesResult.ActionCancelled
			Case Else
				' Any other answer, such as OK from a replacement dialog, throws.
				Throw New UnhandledEnumValueException(mboxResult)
		End Select

	End Function


End Class
