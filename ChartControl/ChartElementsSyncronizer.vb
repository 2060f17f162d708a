' Coordinates chart elements through one shared instance whose 200 ms Windows Forms timer counts
' ticks. ScheduleToShow stores a pending element and the tick at which to show it. Each tick
' advances the counter and, once that tick is reached, shows the pending element and makes it
' current. PostShow shows an element at once, and ScheduleToHide either cancels a pending show or
' hides the element. Priority ranks requests, and the smaller value wins.
Imports System.Threading.Timer

''' <summary>
''' One static Timer for all chart elements that
''' implement ISyncronizable using this class
''' </summary>
''' <remarks>
''' 1 second = 1000 milliseconds
''' </remarks>
Public NotInheritable Class ChartElementsSyncronizer

	Private Shared m_instance As New ChartElementsSyncronizer
	Public Shared ReadOnly Property Instance() As ChartElementsSyncronizer
		Get
			Return m_instance
		End Get
	End Property

	Private WithEvents m_timer As Windows.Forms.Timer
	Private Shared LOCK As New Object
	Private m_currentSyncronized As ISyncronizable
	Private m_scheduledToShow As ISyncronizable
	Private m_scheduledToHide As ISyncronizable
	Private m_scheduledTicks As Integer = 0
	''' <summary>
	''' Counts timer ticks since start and is never reset, so schedules are expressed as absolute
	''' tick numbers.
	''' </summary>
	Private m_Ticks As ULong = 0

	Private m_parent As System.Windows.Forms.Control

	Public ReadOnly Property Ticks() As System.UInt64
		Get
			Return m_Ticks
		End Get
	End Property

	''' <summary>
	''' The constructor is private, so only the shared field creates an instance, and its timer runs
	''' from then on.
	''' </summary>
	Private Sub New()
		m_timer = New Windows.Forms.Timer
		m_timer.Enabled = True
		m_timer.Interval = 200
		m_timer.Start()
	End Sub
	''' <summary>
	''' Restarting the timer restarts the current 200 ms interval without touching the tick counter.
	''' </summary>
	Public Sub ResetTimer()
		m_timer.Stop()
		m_timer.Start()
	End Sub
	Private Sub m_timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_timer.Tick
		SyncLock LOCK
			m_Ticks += 1
			' With the counter at 10 and waitTicks 3, the target is 13, so ticks 11 and 12 return
			' early and tick 13 shows the element about 600 ms later.
			If m_Ticks < m_scheduledTicks Then
				Return
			End If

			If m_scheduledToShow Is Nothing = False Then
				m_scheduledToShow.PostShow((m_parent))
				m_currentSyncronized = m_scheduledToShow
			End If
			m_scheduledToShow = Nothing
			m_scheduledTicks = 0
		End SyncLock
	End Sub
	Public Sub ScheduleToShow(ByRef syncronizable As ISyncronizable, ByVal parent As System.Windows.Forms.Control, Optional ByVal waitTicks As Integer = 0)
		SyncLock LOCK
			If m_scheduledToShow Is Nothing = False Then
				' A pending request with a smaller Priority value blocks this one, while an equal
				' value replaces it.
				If m_scheduledToShow.Priority < syncronizable.Priority Then
					Return
				End If
			End If

			If m_currentSyncronized Is Nothing = False Then
				' The shown element also blocks requests with a larger Priority value; one that has
				' closed itself no longer does.
				If m_currentSyncronized.IsShown AndAlso m_currentSyncronized.Priority < syncronizable.Priority Then
					Return
				End If
			End If

			' Another element that is current is hidden before the new one is queued, but the same
			' element is re-shown at once with no delay.
			If m_currentSyncronized Is Nothing = False AndAlso m_currentSyncronized Is syncronizable = False Then
				m_currentSyncronized.PostHide()
			ElseIf m_currentSyncronized Is syncronizable Then
				m_currentSyncronized.PostShow(parent)
				m_scheduledTicks = 0
				Return
			End If

			m_scheduledToShow = syncronizable
			m_parent = parent
			m_scheduledTicks = m_Ticks + waitTicks
		End SyncLock
	End Sub

	Public Sub PostShow(ByVal syncronizable As ISyncronizable, ByVal parent As System.Windows.Forms.Control)
		SyncLock LOCK
			If m_scheduledToShow Is Nothing = False Then
				m_scheduledToShow = Nothing
			End If

			If m_currentSyncronized Is Nothing = False Then
				m_currentSyncronized.PostHide()
			End If

			syncronizable.PostShow(parent)
			' A dialog's PostShow returns once it has closed, so only an element still shown stays current.
			m_currentSyncronized = If(syncronizable.IsShown, syncronizable, Nothing)
		End SyncLock
	End Sub
	Public Sub ScheduleToHide(ByRef syncronizable As ISyncronizable)
		SyncLock LOCK
			' A pending element was never shown, so it is only dropped and gets no PostHide call.
			If m_scheduledToShow Is Nothing = False AndAlso syncronizable Is m_scheduledToShow Then
				m_scheduledToShow = Nothing
			Else
				syncronizable.PostHide()
				If syncronizable Is m_currentSyncronized Then
					m_currentSyncronized = Nothing
				End If
			End If
		End SyncLock
	End Sub

	Public Function IsScheduledToHide(ByVal syncronizable As ISyncronizable) As Boolean
		Return (syncronizable Is m_scheduledToHide)
	End Function
	Public Function IsScheduledToHide(ByVal type As System.Type) As Boolean
		If m_scheduledToHide Is Nothing OrElse m_scheduledToHide.GetType.Equals(type) = False Then
			Return False
		End If
		Return True
	End Function
	Public Function IsScheduledToShow(ByVal syncronizable As ISyncronizable) As Boolean
		Return (syncronizable Is m_scheduledToShow)
	End Function
	''' <summary>
	''' The type overloads compare the exact runtime type, so a derived type does not match.
	''' </summary>
	Public Function IsScheduledToShow(ByVal type As System.Type) As Boolean
		If m_scheduledToShow Is Nothing OrElse m_scheduledToShow.GetType.Equals(type) = False Then
			Return False
		End If
		Return True
	End Function
	Public Function IsCurrentlyShown(ByVal syncronizable As ISyncronizable) As Boolean
		Return (syncronizable Is m_currentSyncronized)
	End Function
	Public Function IsCurrentlyShown(ByVal type As System.Type) As Boolean
		If m_currentSyncronized Is Nothing OrElse m_currentSyncronized.GetType.Equals(type) = False Then
			Return False
		End If
		Return True
	End Function
End Class
