/*
 * Abstract base for an alert record. It ties an event type and source to a client and carries a
 * subject, text and display timing. It also holds optional parameters, recipient user IDs and a
 * list of AlertMessageErrorABS entries.
 */
using System;
using System.Collections;
using System.Collections.Generic;

using AlmeVo;
using static AlmeVo.Enums;

namespace Abstracts.Alerts;

public abstract class AlertABS
{
    public int AlertID
    { get; set; }

    public AlertEventTypes AlertEventType
    { get; set; }

    /// <summary>
    /// RequestType defaults to AP and UserType to System, so an alert built without setting them
    /// reports those values.
    /// </summary>
    public AccountingRequestTypes RequestType
    { get; set; } = AccountingRequestTypes.AP;

    public int AlertTypeID
    { get; set; }

    public DateTime AlertDate
    { get; set; }

    public int SourceID
    { get; set; }

    public int TaskID
    { get; set; }

    public int SourceReportID
    { get; set; }

    public string MessageSubject
    { get; set; } = "";

    public string AlertText
    { get; set; } = "";

    public AlertSourceTypes SourceType
    { get; set; }

    public int RespondID
    { get; set; }

    public int ClientID
    { get; set; }

    public string EmailURL
    { get; set; } = "";

    public ObjectTypes NoteRefType
    { get; set; }

    public ObjectTypes UserType
    { get; set; } = ObjectTypes.System;

    public bool IsDisplayed
    { get; set; }

    public DateTime DisplayOn
    { get; set; }

	public decimal Amount
	{ get; set; } = 0.0m;

	/// <summary>
	/// AlertParameters and UserIDs are untyped ArrayLists and, like ErrorMessages, start null, so
	/// callers must create them before adding items.
	/// </summary>
	public ArrayList AlertParameters
	{ get; set; }

	public int ARTransactionID
	{ get; set; }

	public List<AlertMessageErrorABS> ErrorMessages
	{ get; set; }

    public ArrayList UserIDs
    { get; set; }
}
