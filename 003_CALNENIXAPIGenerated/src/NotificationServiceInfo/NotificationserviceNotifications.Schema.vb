' Builds the column map for notification events in NTS_NOTIFICATION as one Schema. Each property
' info is filled and added to the schema in turn, and the finished schema is then added to
' Schemas, using the _ListInterface the class has already set. Value properties carry limits and
' defaults. Code properties carry lookup classes and parameters, some of which read other columns
' of the same row. The list properties tie child collections to the event by NotificationId, and
' two flags at the end map to no column.
Imports CALNENIX.API.Core
Imports CALNENIX.API.NotificationServiceInfo

Namespace NotificationServiceInfo
    Partial Public Class NotificationserviceNotifications
#Region " Schema Initialization "
        ''' <summary>
        ''' Describes how a notification event maps to NTS_NOTIFICATION: each property's column,
        ''' type, limits, defaults and code lookups, plus the child lists joined on NotificationId.
        ''' Callers use the Name values and the table uses the ColumnName values, so renaming one
        ''' does not rename the other.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Each call builds and fills a new Core.Schema object, held through the ISchema
            ' interface.
            Dim Schema As Core.ISchema

            Schema = New Core.Schema

            ' The schema is named after the list interface rather than the resolved class, so the
            ' name stays the same when another implementation is registered.
            Schema.Name = _ListInterface.FullName
            ' ItemCaption names a single item of the list. TableName below is the table that every
            ' ColumnName in this schema belongs to; the list properties and the two flags at the
            ' end set no ColumnName.
            Schema.ItemCaption = "Notificationservice Notification"
            Schema.TableName = "NTS_NOTIFICATION"
            ' This schema declares a Table, as INV610MappingDetails does, while
            ' MeetingRoomScheduleSearchViewList declares a View.
            Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            ' Each nested With retargets the leading dot to the property info being filled, so a
            ' .Name inside one of them sets that info's name, not the schema's. The Add call after
            ' each End With names Schema explicitly.
            With Schema
                ' Every property follows the same shape: a PropertyInfo of the matching kind is
                ' filled in a With block and then passed to Schema.Add. A block that is never
                ' added is not part of the schema.
                Dim NotificationId As New Core.LongValuePropertyInfo
                With NotificationId
                    .Name = "NotificationId"
                    .ColumnName = "NOTIFICATION_ID"
                    ' Type, the PropertyInfo class and the bounds agree here:
                    ' LongValuePropertyInfo, Int64, and twelve-digit limits. ConcurrencyId is the
                    ' only other Long property in this schema.
                    .Type = GetType(Int64)
                    ' Value and flag properties use ValueProperty, code properties use
                    ' CodeProperty and the lists use ListProperty. INV610MappingDetails uses the
                    ' Normal and Code members of the same enum instead.
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Notification Id"
                    .Description = "This value property displays the Notification ID."
                    .IsValueType = True
                    ' Ids are numbered rather than typed in, and IsNumberGeneratedUpfront is set.
                    ' The child lists at the end of this schema are joined on this value.
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    ' Required alongside IsAutoNumbered and IsNumberGeneratedUpfront. No other
                    ' property in this schema sets either auto-number flag.
                    .IsRequired = True
                    ' This is the first part of the record key; OrganizationId and
                    ' OrganizationUnitId carry the other key positions. These are the same three
                    ' columns that Fill filters on.
                    .KeyPosition = 1
                    ' The bound is twelve nines in either direction, well inside Int64.
                    ' ConcurrencyId uses the same bounds.
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' NUMERIC_ID appears only on this property. ConcurrencyId uses its own
                    ' CONCURRENCY_ID TypeRef, as it does in INV610MappingDetails.
                    .TypeRef = "NUMERIC_ID"
                    ' Advanced search is offered only on NotificationId, NotificationName,
                    ' EmailSubject, ActiveFlag, AddedOn, TestModeFlag, Subsystem, ServiceQueue and
                    ' SpName.
                    .IsAvailableforAdvancedSearch = True
                End With
                ' Properties are added in the order they appear. NotificationId is therefore the
                ' first entry, although OrganizationId and OrganizationUnitId, which complete the
                ' key, are added much later.
                Schema.Add(NotificationId)

                Dim NotificationName As New Core.StringValuePropertyInfo
                With NotificationName
                    .Name = "NotificationName"
                    .ColumnName = "NOTIFICATION_NAME"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    ' The Caption, Name, is shorter than the property name. Captions in this
                    ' schema often differ from both Name and ColumnName, and changing one does not
                    ' change the others.
                    .Caption = "Name"
                    .Description = "This value property displays the notification name."
                    .IsValueType = True
                    .IsRequired = True
                    ' MaxLength is the most characters accepted for the name.
                    .MaxLength = 255
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "varchar"
                    .IsAvailableforAdvancedSearch = True
                End With
                Schema.Add(NotificationName)

                Dim NotificationDescription As New Core.StringValuePropertyInfo
                With NotificationDescription
                    .Name = "NotificationDescription"
                    .ColumnName = "NOTIFICATION_DESCRIPTION"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Description"
                    .Description = "This value property displays the notification description."
                    .IsValueType = True
                    .IsRequired = True
                    ' The description is required and may hold up to 8000 characters, far more
                    ' than the name's 255.
                    .MaxLength = 8000
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "varchar"
                End With
                Schema.Add(NotificationDescription)

                ' The polling interval is stored as four parts, each held to its own unit: days
                ' 0-365, hours 0-23, minutes 0-59 and seconds 0-59. For example, 1 day, 2 hours,
                ' 30 minutes and 0 seconds totals 86,400 + 7,200 + 1,800 = 95,400 seconds. The
                ' largest value, 365 days 23:59:59, is 31,622,399 seconds, which fits in Int32.
                ' Every part defaults to 0, and nothing in this schema rejects all four being 0.
                Dim IntervalDays As New Core.IntegerValuePropertyInfo
                With IntervalDays
                    .Name = "IntervalDays"
                    .ColumnName = "INTERVAL_DAYS"
                    ' Each interval part is an Int32 held by an IntegerValuePropertyInfo with
                    ' TypeRef int. SendHistoryStorageDays and MobileMessageExpirtationDays use the
                    ' same shape.
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Interval Days"
                    .Description = "This value property displays the polling interval in days."
                    .IsValueType = True
                    ' Each part is required and starts at 0. A 15-minute polling interval, for
                    ' example, is stored as 0 days, 0 hours, 15 minutes and 0 seconds, which is
                    ' 900 seconds.
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 365
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(IntervalDays)

                Dim IntervalHours As New Core.IntegerValuePropertyInfo
                With IntervalHours
                    .Name = "IntervalHours"
                    .ColumnName = "INTERVAL_HOURS"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Interval Hours"
                    .Description = "This value property displays the polling interval in hours."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    ' Hours stop at 23 because a whole day belongs in IntervalDays.
                    .MaxValue = 23
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(IntervalHours)

                Dim IntervalMinutes As New Core.IntegerValuePropertyInfo
                With IntervalMinutes
                    .Name = "IntervalMinutes"
                    .ColumnName = "INTERVAL_MINUTES"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Interval Minutes"
                    .Description = "This value property displays the polling interval in minutes."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    ' Minutes and seconds stop at 59 for the same reason, so 90 minutes must be
                    ' entered as 1 hour and 30 minutes.
                    .MaxValue = 59
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(IntervalMinutes)

                Dim IntervalSeconds As New Core.IntegerValuePropertyInfo
                With IntervalSeconds
                    .Name = "IntervalSeconds"
                    .ColumnName = "INTERVAL_SECONDS"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Interval Seconds"
                    .Description = "This value property displays the polling interval in seconds."
                    .IsValueType = True
                    .IsRequired = True
                    ' As with the other parts, 0 is the default. An interval of 0 days 0:00:45 is
                    ' 45 seconds, and the smallest interval above zero is a single second.
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 59
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(IntervalSeconds)

                ' The cleanup interval uses the same four-part layout, limits and zero defaults as
                ' the polling interval; change both sets together. For example, 7 days 0:00:00 is
                ' 604,800 seconds.
                Dim CleanupIntervalDays As New Core.IntegerValuePropertyInfo
                With CleanupIntervalDays
                    .Name = "CleanupIntervalDays"
                    .ColumnName = "CLEANUP_INTERVAL_DAYS"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Cleanup Interval Days"
                    .Description = "This value property displays the cleanup interval in days."
                    .IsValueType = True
                    .IsRequired = True
                    ' The cleanup parts repeat the polling defaults. For example, 0 days 12:00:00
                    ' is 43,200 seconds, half of the 86,400 in one day.
                    .DefaultValue = 0
                    .MinValue = 0
                    ' Cleanup days cap at 365, the same limit as SendHistoryStorageDays, which
                    ' keeps its own separate day count.
                    .MaxValue = 365
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(CleanupIntervalDays)

                Dim CleanupIntervalHours As New Core.IntegerValuePropertyInfo
                With CleanupIntervalHours
                    .Name = "CleanupIntervalHours"
                    .ColumnName = "CLEANUP_INTERVAL_HOURS"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Cleanup Interval Hours"
                    .Description = "This value property displays the cleanup interval in hours."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 23
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(CleanupIntervalHours)

                Dim CleanupIntervalMinutes As New Core.IntegerValuePropertyInfo
                With CleanupIntervalMinutes
                    .Name = "CleanupIntervalMinutes"
                    .ColumnName = "CLEANUP_INTERVAL_MINUTES"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Cleanup Interval Minutes"
                    .Description = "This value property displays the cleanup interval in minutes."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 59
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(CleanupIntervalMinutes)

                Dim CleanupIntervalSeconds As New Core.IntegerValuePropertyInfo
                With CleanupIntervalSeconds
                    .Name = "CleanupIntervalSeconds"
                    .ColumnName = "CLEANUP_INTERVAL_SECONDS"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Cleanup Interval Seconds"
                    .Description = "This value property displays the cleanup interval in seconds."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 59
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(CleanupIntervalSeconds)

                Dim ActiveFlag As New Core.BooleanValuePropertyInfo
                With ActiveFlag
                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Active"
                    .Description = "This value property allows for the setting of the Active flag."
                    .IsValueType = True
                    ' New events start active, while the other email-side flags in this schema
                    ' start False.
                    .DefaultValue = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' Every flag mapped to a column uses TypeRef YES_NO. The two unmapped flags at
                    ' the end of the schema set no TypeRef.
                    .TypeRef = "YES_NO"
                    .IsAvailableforAdvancedSearch = True
                End With
                Schema.Add(ActiveFlag)

                Dim ProcessRunningFlag As New Core.BooleanValuePropertyInfo
                With ProcessRunningFlag
                    .Name = "ProcessRunningFlag"
                    .ColumnName = "PROCESS_RUNNING_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Process Running"
                    .Description = "This value property allows for the setting of the Process Running flag."
                    ' No Boolean property in this schema sets IsRequired. The flags that have a
                    ' DefaultValue still start with a definite True or False.
                    .IsValueType = True
                    ' A new record starts with ProcessRunningFlag cleared.
                    .DefaultValue = False
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(ProcessRunningFlag)

                Dim EmailSubject As New Core.StringValuePropertyInfo
                With EmailSubject
                    .Name = "EmailSubject"
                    .ColumnName = "EMAIL_SUBJECT"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Email Subject"
                    .Description = "This value property displays the subject of the email."
                    .IsValueType = True
                    ' The subject, template body and From address are required whatever
                    ' NotificationServiceTypeCode holds.
                    .IsRequired = True
                    ' The subject shares the 255-character limit of NotificationName, so a
                    ' 256-character subject exceeds MaxLength.
                    .MaxLength = 255
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "varchar"
                    .IsAvailableforAdvancedSearch = True
                End With
                Schema.Add(EmailSubject)

                Dim EmailTemplateBody As New Core.StringValuePropertyInfo
                With EmailTemplateBody
                    .Name = "EmailTemplateBody"
                    .ColumnName = "EMAIL_TEMPLATE_BODY"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Email Template Body"
                    .Description = "This value property displays the template for the body of the email."
                    .IsValueType = True
                    ' No MaxLength is set, so the body has no length limit here, unlike the
                    ' subject's 255.
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' The body keeps the varchar TypeRef of the other email text fields even
                    ' though it has no MaxLength.
                    .TypeRef = "varchar"
                End With
                Schema.Add(EmailTemplateBody)

                Dim EmailFromAddress As New Core.StringValuePropertyInfo
                With EmailFromAddress
                    .Name = "EmailFromAddress"
                    .ColumnName = "EMAIL_FROM_ADDRESS"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Email From Address"
                    .Description = "This value property displays the From email address."
                    .IsValueType = True
                    ' Only the From address is required; CC, BCC and Reply-To are optional. All
                    ' four share a MaxLength of 100 and the same ValidationExpression, so change
                    ' them together.
                    .IsRequired = True
                    ' Each of the four address fields is capped at 100 characters, well under the
                    ' 255 allowed for the subject.
                    .MaxLength = 100
                    .ValidationExpression = "^.+@[\w-]+\.\w+"
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' EMAIL_ADDRESS is the TypeRef of all four address properties.
                    .TypeRef = "EMAIL_ADDRESS"
                End With
                Schema.Add(EmailFromAddress)

                Dim EmailCCAddress As New Core.StringValuePropertyInfo
                With EmailCCAddress
                    .Name = "EmailCCAddress"
                    .ColumnName = "EMAIL_CC_ADDRESS"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Email CC Address"
                    .Description = "This value property displays the CC email address."
                    .IsValueType = True
                    ' CC sets no IsRequired, unlike the From address, but its length cap and
                    ' pattern are the same.
                    .MaxLength = 100
                    .ValidationExpression = "^.+@[\w-]+\.\w+"
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "EMAIL_ADDRESS"
                End With
                Schema.Add(EmailCCAddress)

                Dim EmailBccAddress As New Core.StringValuePropertyInfo
                With EmailBccAddress
                    .Name = "EmailBccAddress"
                    .ColumnName = "EMAIL_BCC_ADDRESS"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Email Bcc Address"
                    .Description = "This value property displays the Bcc email address."
                    .IsValueType = True
                    .MaxLength = 100
                    .ValidationExpression = "^.+@[\w-]+\.\w+"
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "EMAIL_ADDRESS"
                End With
                Schema.Add(EmailBccAddress)

                Dim EmailReplyToAddress As New Core.StringValuePropertyInfo
                With EmailReplyToAddress
                    .Name = "EmailReplyToAddress"
                    .ColumnName = "EMAIL_REPLY_TO_ADDRESS"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Email Reply To Address"
                    .Description = "This value property displays the Reply To email address."
                    .IsValueType = True
                    .MaxLength = 100
                    .ValidationExpression = "^.+@[\w-]+\.\w+"
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "EMAIL_ADDRESS"
                End With
                Schema.Add(EmailReplyToAddress)

                Dim SaveCopyOfMessageFlag As New Core.BooleanValuePropertyInfo
                With SaveCopyOfMessageFlag
                    .Name = "SaveCopyOfMessageFlag"
                    .ColumnName = "SAVE_COPY_OF_MESSAGE_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Save Copy Of Message"
                    .Description = "This value property allows for the setting of the Save Copy of Message flag."
                    .IsValueType = True
                    ' Saving a copy is off for a new record, as with ProcessRunningFlag and
                    ' TestModeFlag.
                    .DefaultValue = False
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(SaveCopyOfMessageFlag)

                Dim Lastrun As New Core.DateValuePropertyInfo
                With Lastrun
                    .Name = "Lastrun"
                    .ColumnName = "LASTRUN"
                    ' In Visual Basic, DateTime and Date name the same System.DateTime type.
                    ' Lastrun's GetType(DateTime) and AddedOn's GetType(Date) therefore describe
                    ' identical values despite the different spelling.
                    .Type = GetType(DateTime)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Lastrun"
                    .Description = "This value property displays the last time the notification event ran."
                    .IsValueType = True
                    ' Lastrun is required, and its default fills it. A schema built at 14:30 gives
                    ' a new record a last run of 00:00 on the server's date that same day.
                    .IsRequired = True
                    ' This default is computed when InitializeSchema runs, not per record, and is
                    ' the server's date at midnight on that day. AddedOn takes its default from
                    ' the local clock instead.
                    .DefaultValue = [Global].App.ServerDateTime.Date
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                Schema.Add(Lastrun)

                Dim SendHistoryStorageDays As New Core.IntegerValuePropertyInfo
                With SendHistoryStorageDays
                    .Name = "SendHistoryStorageDays"
                    .ColumnName = "SEND_HISTORY_STORAGE_DAYS"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Send History Storage Days"
                    .Description = "This value property displays the length of time notification history data should be kept."
                    .IsValueType = True
                    ' Required with a default of 0. A full year, 365, is the largest value inside
                    ' MaxValue; 366 falls outside it.
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0
                    ' The number of days of send history to keep, from 0 to 365, with 0 as the
                    ' default.
                    .MaxValue = 365
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(SendHistoryStorageDays)

                Dim AddedBy As New Core.StringValuePropertyInfo
                With AddedBy
                    .Name = "AddedBy"
                    ' The audit columns use short names (ADDOPER, ADDDATE, MODOPER, MODDATE) that
                    ' differ from the property names.
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Added By"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    ' Up to 20 characters, stored upper-case under the Capitalization rule;
                    ' ChangedBy uses the same rule.
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' USER_ID is the TypeRef of both operator columns. INV610MappingDetails maps
                    ' the same ADDOPER and MODOPER columns with a 20-character limit but sets no
                    ' capitalization rule on them.
                    .TypeRef = "USER_ID"
                End With
                Schema.Add(AddedBy)

                Dim AddedOn As New Core.DateValuePropertyInfo
                With AddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    .IsRequired = True
                    ' The local machine's date at midnight, evaluated when InitializeSchema runs.
                    .DefaultValue = Date.Today.Date
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                    .IsAvailableforAdvancedSearch = True
                End With
                Schema.Add(AddedOn)

                Dim ChangedBy As New Core.StringValuePropertyInfo
                With ChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Changed By"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    ' Unlike the Added pair, ChangedBy and ChangedOn are not required and have no
                    ' default.
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                Schema.Add(ChangedBy)

                Dim ChangedOn As New Core.DateValuePropertyInfo
                With ChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                Schema.Add(ChangedOn)

                Dim ConcurrencyId As New Core.LongValuePropertyInfo
                With ConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Int64)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Concurrency Id"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    ' Required and starting at 0, with the same twelve-digit bounds as
                    ' NotificationId.
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                Schema.Add(ConcurrencyId)

                Dim TestModeFlag As New Core.BooleanValuePropertyInfo
                With TestModeFlag
                    .Name = "TestModeFlag"
                    .ColumnName = "TEST_MODE_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Test Mode"
                    .Description = "This value property allows for the setting of the Test Mode flag."
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                    .IsAvailableforAdvancedSearch = True
                End With
                Schema.Add(TestModeFlag)

                Dim SingleOrgUnit As New Core.BooleanValuePropertyInfo
                With SingleOrgUnit
                    .Name = "SingleOrgUnit"
                    ' The property name and column name differ here: SingleOrgUnit is stored in
                    ' SINGLE_ORG_UNIT_FLAG.
                    .ColumnName = "SINGLE_ORG_UNIT_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Single Org Unit"
                    .Description = "This value property displays the Single Org Unit flag. "
                    .IsValueType = True
                    ' Like the other email-side flags, this one starts False.
                    .DefaultValue = False
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(SingleOrgUnit)

                Dim CreateActivityFlag As New Core.BooleanValuePropertyInfo
                With CreateActivityFlag
                    .Name = "CreateActivityFlag"
                    .ColumnName = "CREATE_ACTIVITY_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Create Activity"
                    .Description = "Determines whether to create Activity Record on this notification event"
                    .IsValueType = True
                    ' Besides this flag, only NotificationActivityCode and
                    ' NotificationActivitySubCode set DatabaseFillPriority, and all three use
                    ' DefaultFill.
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.DefaultFill
                    .DefaultValue = False
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(CreateActivityFlag)

                Dim CreateContactTrackingRecordFlag As New Core.BooleanValuePropertyInfo
                With CreateContactTrackingRecordFlag
                    .Name = "CreateContactTrackingRecordFlag"
                    .ColumnName = "CREATE_CONTACT_TRACKING_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Create Contact Tracking Record"
                    .Description = "Determines whether to create Contact Tracking Record on this notification event"
                    .IsValueType = True
                    ' The email-side activity, contact tracking and resolved flags all default to
                    ' False, but their mobile counterparts set no DefaultValue.
                    .DefaultValue = False
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(CreateContactTrackingRecordFlag)

                Dim NotificationResolvedFlag As New Core.BooleanValuePropertyInfo
                With NotificationResolvedFlag
                    .Name = "NotificationResolvedFlag"
                    .ColumnName = "NOTIFICATION_RESOLVED_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Mark as Resolved"
                    .Description = "Determines whether to mark the contact tracking record resolved"
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(NotificationResolvedFlag)

                Dim WorkflowEnabled As New Core.BooleanValuePropertyInfo
                With WorkflowEnabled
                    .Name = "WorkflowEnabled"
                    .ColumnName = "WORKFLOW_ENABLED_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Workflow Enabled"
                    .Description = "This value property allows for the setting of the Workflow Enabled flag."
                    .IsValueType = True
                    ' Workflow starts disabled. WorkflowKey, next, is an optional string with no
                    ' default of its own.
                    .DefaultValue = False
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(WorkflowEnabled)

                Dim WorkflowKey As New Core.StringValuePropertyInfo
                With WorkflowKey
                    .Name = "WorkflowKey"
                    .ColumnName = "WORKFLOW_KEY"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Workflow Key"
                    .Description = "This value property display the calculated Workflow Key."
                    .IsValueType = True
                    ' Optional, up to 255 characters.
                    .MaxLength = 255
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "varchar"
                End With
                Schema.Add(WorkflowKey)

                Dim MobileSubject As New Core.StringValuePropertyInfo
                With MobileSubject
                    .Name = "MobileSubject"
                    .ColumnName = "MOBILE_SUBJECT"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Mobile Subject"
                    ' Description is an empty string for the mobile properties and several other
                    ' members, so Caption is the only label they carry.
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' The mobile text fields use nvarchar and set no MaxLength, whereas the email
                    ' text fields use varchar.
                    .TypeRef = "nvarchar"
                End With
                Schema.Add(MobileSubject)

                Dim MobileTemplateBody As New Core.StringValuePropertyInfo
                With MobileTemplateBody
                    .Name = "MobileTemplateBody"
                    .ColumnName = "MOBILE_TEMPLATE_BODY"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Mobile Template Body"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' MobileTemplateBody, like EmailTemplateBody, has no MaxLength. Neither mobile
                    ' text field is required, unlike the email subject and body.
                    .TypeRef = "nvarchar"
                End With
                Schema.Add(MobileTemplateBody)

                Dim MobileActionLabel As New Core.StringValuePropertyInfo
                With MobileActionLabel
                    .Name = "MobileActionLabel"
                    .ColumnName = "MOBILE_ACTION_LABEL"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Mobile Action Label"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' The action label and URL are plain optional strings. No ValidationExpression
                    ' is set on the URL, unlike the email addresses.
                    .TypeRef = "nvarchar"
                End With
                Schema.Add(MobileActionLabel)

                Dim MobileActionURL As New Core.StringValuePropertyInfo
                With MobileActionURL
                    .Name = "MobileActionURL"
                    .ColumnName = "MOBILE_ACTION_URL"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Mobile Action URL"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "nvarchar"
                End With
                Schema.Add(MobileActionURL)

                Dim MobileMessageExpirtationDays As New Core.IntegerValuePropertyInfo
                With MobileMessageExpirtationDays
                    ' Name and ColumnName are spelled differently here. Lookups by property name
                    ' must use MobileMessageExpirtationDays exactly as written, while the table
                    ' column is MOBILE_MESSAGE_EXPIRATION_DAYS.
                    .Name = "MobileMessageExpirtationDays"
                    .ColumnName = "MOBILE_MESSAGE_EXPIRATION_DAYS"
                    .Type = GetType(Int32)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Mobile Expiration Days"
                    .Description = ""
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = 1
                    ' 999 is the largest day bound in this schema; the interval and history day
                    ' counts stop at 365.
                    .MaxValue = 999
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "int"
                End With
                Schema.Add(MobileMessageExpirtationDays)

                Dim MobileCreateActivityFlag As New Core.BooleanValuePropertyInfo
                With MobileCreateActivityFlag
                    .Name = "MobileCreateActivityFlag"
                    .ColumnName = "MOBILE_CREATE_ACTIVITY_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Create Mobile Activity"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(MobileCreateActivityFlag)

                Dim MobileCreateContactTrackingFlag As New Core.BooleanValuePropertyInfo
                With MobileCreateContactTrackingFlag
                    .Name = "MobileCreateContactTrackingFlag"
                    .ColumnName = "MOBILE_CREATE_CONTACT_TRACKING_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Mobile Create Contact Tracking"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(MobileCreateContactTrackingFlag)

                Dim MobileResolvedFlag As New Core.BooleanValuePropertyInfo
                With MobileResolvedFlag
                    .Name = "MobileResolvedFlag"
                    .ColumnName = "MOBILE_RESOLVED_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    ' This Caption repeats NotificationResolvedFlag's Mark as Resolved, so only
                    ' Name and ColumnName distinguish the two flags.
                    .Caption = "Mark as Resolved"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                Schema.Add(MobileResolvedFlag)

                Dim OrganizationId As New Core.CodePropertyInfo
                With OrganizationId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .IsValueType = True
                    ' OrganizationId and OrganizationUnitId are code properties that also hold key
                    ' positions 2 and 3. Like every code property in this schema, they set no
                    ' MaxLength or TypeRef.
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    ' For code properties, Type is the lookup list class rather than String; the
                    ' stored value is the code held in ORG_ID.
                    .Type = GetType(AuthorizedOrganizations)
                    .Caption = "Organization Id"
                    .Description = "This code property displays the organization ID."
                    .KeyPosition = 2
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                ' OrganizationId is added before OrganizationUnitId, whose ORG_ID parameter reads
                ' this column.
                Schema.Add(OrganizationId)

                Dim OrganizationUnitId As New Core.CodePropertyInfo
                With OrganizationUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AuthorizedOrganizationUnits)
                    .Caption = "Organization Unit Id"
                    .Description = "This code property displays the Organization Unit ID."
                    .KeyPosition = 3
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' Code parameters flagged True name a column of this same record, here ORG_ID,
                    ' so the unit list follows the organization chosen. Set OrganizationId before
                    ' OrganizationUnitId. Parameters flagged False, as in the code lists below,
                    ' carry a fixed value.
                    .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
                End With
                Schema.Add(OrganizationUnitId)

                Dim Subsystem As New Core.CodePropertyInfo
                With Subsystem
                    .Name = "Subsystem"
                    .ColumnName = "SUBSYSTEM"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    ' Subsystem draws its values from AppSubsystem, a list class of its own, while
                    ' most other codes here use AppCode or AppSubcode with fixed parameters.
                    .Type = GetType(AppSubsystem)
                    .Caption = "Subsystem"
                    .Description = "This code property displays the subsystem associated with the notification event."
                    ' Subsystem, ServiceQueue and SpName are required. The header, footer,
                    ' post-process and cleanup procedures are optional.
                    .IsRequired = True
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(Subsystem)

                Dim EmailHeaderId As New Core.CodePropertyInfo
                With EmailHeaderId
                    .Name = "EmailHeaderId"
                    .ColumnName = "EMAIL_HEADER_ID"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    ' The header and footer lookups each use their own list class and carry no
                    ' parameters, and both are optional.
                    .Type = GetType(NotificationHeaders)
                    .Caption = "Email Header Id"
                    .Description = "This code property displays the  Email Header ID."
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(EmailHeaderId)

                Dim EmailFooterId As New Core.CodePropertyInfo
                With EmailFooterId
                    .Name = "EmailFooterId"
                    .ColumnName = "EMAIL_FOOTER_ID"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(NotificationFooters)
                    .Caption = "Email Footer Id"
                    .Description = "This code property displays the Email Footer ID."
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(EmailFooterId)

                Dim ServiceQueue As New Core.CodePropertyInfo
                With ServiceQueue
                    .Name = "ServiceQueue"
                    .ColumnName = "SERVICE_QUEUE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    ' ServiceQueue, SpName, PostprocessSpname and CleanupSpname each use a
                    ' distinct list class with no parameters, so each slot is filled from its own
                    ' list.
                    .Type = GetType(NotificationQueues)
                    .Caption = "Service Queue"
                    .Description = "This code property displays the Service Queue"
                    .IsRequired = True
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(ServiceQueue)

                Dim SpName As New Core.CodePropertyInfo
                With SpName
                    .Name = "SpName"
                    .ColumnName = "SP_NAME"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(Notification_Procedures)
                    .Caption = "Sp Name"
                    .Description = "This code property displays the Stored Procedure Name."
                    .IsRequired = True
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(SpName)

                Dim PostprocessSpname As New Core.CodePropertyInfo
                With PostprocessSpname
                    .Name = "PostprocessSpname"
                    .ColumnName = "POSTPROCESS_SPNAME"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(Notification_PostProcess_Procedures)
                    .Caption = "Postprocess Spname"
                    .Description = "This code property displays the Post-process Stored Procedure Name."
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(PostprocessSpname)

                Dim CleanupSpname As New Core.CodePropertyInfo
                With CleanupSpname
                    .Name = "CleanupSpname"
                    .ColumnName = "CLEANUP_SPNAME"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(Cleanup_Procedures)
                    .Caption = "Cleanup Spname"
                    .Description = "This code property displays the Cleanup Stored Procedure name."
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(CleanupSpname)

                Dim NotificationActivityCode As New Core.CodePropertyInfo
                With NotificationActivityCode
                    .Name = "NotificationActivityCode"
                    .ColumnName = "NOTIFICATION_ACTIVITY_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    ' The activity, call topic, call type and service type codes all use AppCode,
                    ' and the subcodes use AppSubcode. The parameters added to each property set
                    ' which list applies.
                    .Type = GetType(AppCode)
                    .Caption = "Activity Code"
                    .Description = ""
                    .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultFill
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' The activity list is narrowed by two fixed values, SUBSYSTEM and TYPE. The
                    ' subcode below repeats both and adds CODE taken from
                    ' NOTIFICATION_ACTIVITY_CODE, so a subcode is offered only within the chosen
                    ' activity code.
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "CUS", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "ACTIVITY", False))
                End With
                Schema.Add(NotificationActivityCode)

                Dim NotificationActivitySubCode As New Core.CodePropertyInfo
                With NotificationActivitySubCode
                    .Name = "NotificationActivitySubCode"
                    .ColumnName = "NOTIFICATION_ACTIVITY_SUBCODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppSubcode)
                    .Caption = "Activity Subcode"
                    .Description = ""
                    .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.DefaultFill
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "CUS", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "ACTIVITY", False))
                    ' The True flag marks NOTIFICATION_ACTIVITY_CODE as a column of this row. Set
                    ' NotificationActivityCode before NotificationActivitySubCode, just as
                    ' OrganizationId precedes OrganizationUnitId.
                    .Parameters.Add(New Core.CodeParameter("CODE", "NOTIFICATION_ACTIVITY_CODE", True))
                End With
                Schema.Add(NotificationActivitySubCode)

                Dim NotificationCallTopicCode As New Core.CodePropertyInfo
                With NotificationCallTopicCode
                    .Name = "NotificationCallTopicCode"
                    .ColumnName = "NOTIFICATION_CALL_TOPIC_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Call Topic"
                    .Description = "Notification Call Topic Code associted with the Contact Tracking Record"
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' The call topic and call type lists use a different fixed SUBSYSTEM value
                    ' than the activity lists. Each subcode repeats its code's SUBSYSTEM and TYPE
                    ' values.
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "MRM", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "CALL_TOPIC", False))
                End With
                Schema.Add(NotificationCallTopicCode)

                Dim NotificationCallTopicSubcode As New Core.CodePropertyInfo
                With NotificationCallTopicSubcode
                    .Name = "NotificationCallTopicSubcode"
                    .ColumnName = "NOTIFICATION_CALL_TOPIC_SUBCODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppSubcode)
                    .Caption = "Call Subject"
                    .Description = "Notification Call Topic Subode associted with Notification Call Topic SubCode "
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "MRM", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "CALL_TOPIC", False))
                    ' CODE is taken from NOTIFICATION_CALL_TOPIC_CODE, so the call subject list
                    ' follows the chosen call topic.
                    .Parameters.Add(New Core.CodeParameter("CODE", "NOTIFICATION_CALL_TOPIC_CODE", True))
                End With
                Schema.Add(NotificationCallTopicSubcode)

                Dim NotificationStaffAssigned As New Core.CodePropertyInfo
                With NotificationStaffAssigned
                    .Name = "NotificationStaffAssigned"
                    .ColumnName = "NOTIFICATION_STAFF_ASSIGNED"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    ' SecUser is the lookup class for staff on both the email and the mobile side.
                    .Type = GetType(SecUser)
                    .Caption = "Staff Assigned"
                    .Description = "Staff Assigned"
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' Staff are looked up within this record's own organization and unit, both
                    ' read from its columns.
                    .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
                    .Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                End With
                Schema.Add(NotificationStaffAssigned)

                Dim NotificationCallTypeCode As New Core.CodePropertyInfo
                With NotificationCallTypeCode
                    .Name = "NotificationCallTypeCode"
                    .ColumnName = "NOTIFICATION_CALL_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Call Type"
                    .Description = "Call Type"
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "MRM", False))
                    ' Call type has no subcode property on either the email or the mobile side, so
                    ' no parameter in this schema reads NOTIFICATION_CALL_TYPE_CODE.
                    .Parameters.Add(New Core.CodeParameter("TYPE", "CALL_TYPE", False))
                End With
                Schema.Add(NotificationCallTypeCode)

                Dim NotificationServiceTypeCode As New Core.CodePropertyInfo
                With NotificationServiceTypeCode
                    .Name = "NotificationServiceTypeCode"
                    ' The column is NTS_SERVICE_TYPE_CODE, so the property name does not predict
                    ' the column name here.
                    .ColumnName = "NTS_SERVICE_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Notification Type"
                    .Description = "This code property determines if a Notification will be generated for EMAIL, MOBILE or BOTH"
                    ' Required; the value is looked up in the list chosen by the fixed Type and
                    ' Subsystem values.
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' These parameter names are spelled Type and Subsystem, as in
                    ' INV610MappingDetails, while the activity and call lists spell them TYPE and
                    ' SUBSYSTEM. Copy the spelling of the property being mirrored.
                    .Parameters.Add(New Core.CodeParameter("Type", "NTS_SERVICE_TYPE", False))
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "NTS", False))
                End With
                Schema.Add(NotificationServiceTypeCode)

                ' The mobile code properties mirror the email-side ones but have their own
                ' columns, so email and mobile can record different activity and contact tracking
                ' codes. Each uses the same fixed lookup values as its email counterpart.
                Dim MobileActivityCode As New Core.CodePropertyInfo
                With MobileActivityCode
                    .Name = "MobileActivityCode"
                    .ColumnName = "MOBILE_ACTIVITY_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Mobile Activity Code"
                    .Description = ""
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "CUS", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "ACTIVITY", False))
                End With
                Schema.Add(MobileActivityCode)

                Dim MobileActivitySubCode As New Core.CodePropertyInfo
                With MobileActivitySubCode
                    .Name = "MobileActivitySubCode"
                    .ColumnName = "MOBILE_ACTIVITY_SUBCODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppSubcode)
                    .Caption = "Mobile Activity Sub Code"
                    .Description = ""
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "CUS", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "ACTIVITY", False))
                    ' The mobile subcode follows MOBILE_ACTIVITY_CODE, not the email-side activity
                    ' code.
                    .Parameters.Add(New Core.CodeParameter("CODE", "MOBILE_ACTIVITY_CODE", True))
                End With
                Schema.Add(MobileActivitySubCode)

                Dim MobileCallTopicCode As New Core.CodePropertyInfo
                With MobileCallTopicCode
                    .Name = "MobileCallTopicCode"
                    .ColumnName = "MOBILE_CALL_TOPIC_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Mobile Call Topic"
                    .Description = ""
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "MRM", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "CALL_TOPIC", False))
                End With
                Schema.Add(MobileCallTopicCode)

                Dim MobileCallTopicSubCode As New Core.CodePropertyInfo
                With MobileCallTopicSubCode
                    .Name = "MobileCallTopicSubCode"
                    .ColumnName = "MOBILE_CALL_TOPIC_SUBCODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppSubcode)
                    .Caption = "Mobile Call Topic Sub Code"
                    .Description = ""
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "MRM", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "CALL_TOPIC", False))
                    ' Likewise, this list follows MOBILE_CALL_TOPIC_CODE.
                    .Parameters.Add(New Core.CodeParameter("CODE", "MOBILE_CALL_TOPIC_CODE", True))
                End With
                Schema.Add(MobileCallTopicSubCode)

                Dim MobileCallTypeCode As New Core.CodePropertyInfo
                With MobileCallTypeCode
                    .Name = "MobileCallTypeCode"
                    .ColumnName = "MOBILE_CALL_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Mobile Call Type Code"
                    .Description = ""
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Core.CodeParameter("SUBSYSTEM", "MRM", False))
                    .Parameters.Add(New Core.CodeParameter("TYPE", "CALL_TYPE", False))
                End With
                Schema.Add(MobileCallTypeCode)

                Dim MobileStaffAssigned As New Core.CodePropertyInfo
                With MobileStaffAssigned
                    .Name = "MobileStaffAssigned"
                    .ColumnName = "MOBILE_STAFF_ASSIGNED"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                    .Type = GetType(SecUser)
                    .Caption = "Mobile Staff Assigned"
                    .Description = ""
                    .AccessModifier = Enumerations.AccessModifiers.Public
                    ' As with NotificationStaffAssigned, the staff lookup reads ORG_ID and
                    ' ORG_UNIT_ID from this row. Set OrganizationId and OrganizationUnitId before
                    ' choosing staff on either side.
                    .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
                    .Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                End With
                Schema.Add(MobileStaffAssigned)

                ' All five child lists share one pattern: each is an aggregation joined on
                ' NotificationId with the Always propagation flag, and MinOccurs and MaxOccurs are
                ' both 0. A new child list should copy the same relationship setup.
                Dim Details As New Core.ListPropertyInfo
                With Details
                    .Name = "Details"
                    .Type = GetType(INotificationserviceNotificationDetails)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                    .Caption = "Details"
                    .Description = "This list property displays any details about the notification event."
                    ' IsValueType False marks each list; every other property in this schema sets
                    ' it True.
                    .IsValueType = False
                    ' In every list here, Type and TargetCollectionInterface name the same
                    ' interface; keep them equal.
                    .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotificationDetails)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    ' The pair links NotificationId on this record to NotificationId on each child
                    ' row, with the same True argument and Always flag in every list.
                    .Relationship.Add(New Core.RelationshipPair("NotificationId", "NotificationId", True, Enumerations.ValuePropogationFlags.Always))
                    ' Each list is an aggregation and sets no ColumnName. Its rows come from the
                    ' child collection linked by NotificationId rather than from columns of
                    ' NTS_NOTIFICATION.
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.AggregationRelationship
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(Details)

                Dim ProcessList As New Core.ListPropertyInfo
                With ProcessList
                    ' Details and WorkflowMetadataList carry a Caption, while ProcessList,
                    ' SentMessages and AlternateTemplates set none.
                    .Name = "ProcessList"
                    .Type = GetType(INotificationserviceNotificationProcessList)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotificationProcessList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("NotificationId", "NotificationId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.AggregationRelationship
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(ProcessList)

                Dim SentMessages As New Core.ListPropertyInfo
                With SentMessages
                    .Name = "SentMessages"
                    .Type = GetType(INotificationserviceNotificationSentMessages)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotificationSentMessages)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("NotificationId", "NotificationId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.AggregationRelationship
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(SentMessages)

                Dim AlternateTemplates As New Core.ListPropertyInfo
                With AlternateTemplates
                    .Name = "AlternateTemplates"
                    .Type = GetType(INotificationserviceNotificationAlternateTemplates)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotificationAlternateTemplates)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("NotificationId", "NotificationId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.AggregationRelationship
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(AlternateTemplates)

                Dim WorkflowMetadataList As New Core.ListPropertyInfo
                With WorkflowMetadataList
                    .Name = "WorkflowMetadataList"
                    ' The interface is INotificationserviceNotificationWorkflowMetadatas, so the
                    ' property Name WorkflowMetadataList does not match the interface spelling.
                    .Type = GetType(INotificationserviceNotificationWorkflowMetadatas)
                    .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                    .Caption = "Workflow Metadata List"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(INotificationserviceNotificationWorkflowMetadatas)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("NotificationId", "NotificationId", True, Enumerations.ValuePropogationFlags.Always))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.AggregationRelationship
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(WorkflowMetadataList)

                ' IsEmailNotification and IsMobileNotification have no ColumnName, unlike every
                ' other value property here, so neither is tied to a column of NTS_NOTIFICATION.
                Dim IsEmailNotification As New Core.BooleanValuePropertyInfo
                With IsEmailNotification
                    .Name = "IsEmailNotification"
                    ' Neither unmapped flag sets a DefaultValue, IsRequired or TypeRef; each is
                    ' only a named Boolean with a caption.
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Is Email Notification"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(IsEmailNotification)

                Dim IsMobileNotification As New Core.BooleanValuePropertyInfo
                With IsMobileNotification
                    .Name = "IsMobileNotification"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Is Mobile Notification"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                Schema.Add(IsMobileNotification)

            End With

            ' The schema is registered only after every property and list has been added to it.
            Schemas.Add(Schema)
        End Sub

#End Region

    End Class

End Namespace
