' Holds the settings of one scheduled task as plain values filled by RestSharp deserialization.
' Each DeserializeAs attribute names the payload key that feeds its property. The class does no
' parsing or validation of any value.
Imports RestSharp.Deserializers


Public Class clsPlannedTaskParameters
    <DeserializeAs(Name:="pathTargetAppToExecute")> _
    Public Property pathTargetAppToExecute As String

    <DeserializeAs(Name:="taskName")> _
    Public Property taskName As String

    ''' <summary>
    ''' Kept as raw text in whatever format the payload carries; nothing here converts it to a date.
    ''' </summary>
    <DeserializeAs(Name:="dateToStart")> _
    Public Property dateToStart As String

    <DeserializeAs(Name:="timeToStart")> _
    Public Property timeToStart As String

    <DeserializeAs(Name:="runOnlyOnce")> _
    Public Property runOnlyOnce As Boolean

    <DeserializeAs(Name:="delTaskAfterExecution")> _
    Public Property delTaskAfterExecution As Boolean

    ''' <summary>
    ''' flgExecTaskAllDays and the seven per-day flags are stored side by side. Nothing here
    ''' enforces a relation between them, so any mix of True and False is accepted.
    ''' </summary>
    <DeserializeAs(Name:="flgExecTaskAllDays")> _
    Public Property flgExecTaskAllDays As Boolean

    <DeserializeAs(Name:="flgExecTaskMon")> _
    Public Property flgExecTaskMon As Boolean

    <DeserializeAs(Name:="flgExecTaskTue")> _
    Public Property flgExecTaskTue As Boolean

    <DeserializeAs(Name:="flgExecTaskWed")> _
    Public Property flgExecTaskWed As Boolean

    <DeserializeAs(Name:="flgExecTaskThu")> _
    Public Property flgExecTaskThu As Boolean

    <DeserializeAs(Name:="flgExecTaskFri")> _
    Public Property flgExecTaskFri As Boolean

    <DeserializeAs(Name:="flgExecTaskSat")> _
    Public Property flgExecTaskSat As Boolean

    <DeserializeAs(Name:="flgExecTaskSun")> _
    Public Property flgExecTaskSun As Boolean

    <DeserializeAs(Name:="SetTaskActiveInstantly")> _
    Public Property SetTaskActiveInstantly As Boolean

    <DeserializeAs(Name:="userName")> _
    Public Property userName As String

    <DeserializeAs(Name:="userPassword")> _
    Public Property userPassword As String
End Class
