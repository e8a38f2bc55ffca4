using System;
using System.Data;
using System.Globalization;
using System.Text;

using ATL;
using Basler.TracerX;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Bridge
{
    /// <summary>
	/// Performs all functions related to the alarms/SOE qlite database.
	/// </summary>
	public partial class AlarmsBridge : IDisposable
	{
        #region Variables
        /// <summary>
        /// This is the sqlite database object for the alarms database.
        /// </summary>
        private MainDatabase _mainDb;

        private Logger log; 
        #endregion

		#region Properties
		/// <summary>
		/// This read-only property gets the database object for the alarms database.
		/// It intentionally instantiates the object and opens the database connection.
		/// The connection is closed by the class destructor or alarms.OpenDatabase.
		/// </summary>
		/// <value>Returns the database connection object for the alarms database.</value>
		/// <remarks>The database connection is opened when get is first called.
		/// A call to CloseAlarms() or the class destructor will close the connection.</remarks>
		private MainDatabase AlarmsDB
		{
			get
			{
				// instantiate the database connection object if need be
				if (_mainDb == null)
				{
					_mainDb = new AppDatabase();
				}

				return _mainDb;
			}
		}

		#endregion

		#region Construction and Destruction
		/// <summary>
		/// This constructor sets the private data to default
        /// values and initializes the logger.
		/// </summary>
		internal AlarmsBridge()
		{
			// initialize variables
			_mainDb = null;

            // Initialize the tracer log
            log = Logger.GetLogger(GetType().Name);

			// DO NOT OPEN THE DATABASE BECAUSE IT CAN CAUSE THIS THREAD TO BLOCK.
			// IT WILL BE OPENED WHEN NEEDED AND CLOSED ON JOB CLOSE OR DESTRUCTION
		}

		/// <summary>
		/// This class destructor ensures the database is closed.
		/// </summary>
        /// <remarks>This function is being implemented with the new Dispose pattern. While a class destructor is prefered
        /// in C#, there is not a designated place to close the database in all cases. Rather than rewrite the
        /// code - just name this function Dispose().</remarks>
		protected virtual void Dispose ( bool disposing )
		{
			if(disposing)
			{
				// close the database
				if(_mainDb != null) _mainDb.Dispose();
			}
		}

		public void Dispose()
		{
			Dispose ( true );
			GC.SuppressFinalize ( this );
		}

		#endregion

		#region Alarms Database Functions

		/// <summary>
		/// The alarms database is opened on first use, so nothing is done here.
		/// </summary>
		public void OpenAlarmsDb()
		{
		}

		/// <summary>
		/// This function closes the alarms database if it was open
		/// and clears the database object.
		/// </summary>
		public void CloseAlarmsDb()
		{
			if (_mainDb != null) _mainDb.Dispose();
			_mainDb = null;
		}

		/// <summary>
		/// This function checks the alarms database for the new alarms file.  If the
		/// new alarms structure is not found, the record is added.
		/// </summary>
        /// <param name="controllerIdentity">A unique number identifying the controller type.</param>
        /// <param name="alarm">A parsed alarm object containing the alarm name and security.</param>
		/// <returns>An alarm structure identifier corresponding to the new alarm record.</returns>
		public int AddAlarm(int controllerIdentity, AlarmLogEntry alarm)
        {
            IDataReader dataReader = null;
            StringBuilder cmd = null;
            string alarmName = null;
            string cmdWhereAlarms = null;
            Exception ex = null;
            int alarmID = -1;
            bool bDataAlreadyExists = false;

            // get the name from the log entry. Escape single quotes for SQLite
            alarmName = alarm[Utils.DEFAULT_LANGUAGE].Replace("'", "''");

            try
            {
                // This filter is reused after the insert to read back the generated
                // AlarmStructureID, so it has to match exactly what gets inserted: the controller
                // type and the quote-escaped name.
                cmdWhereAlarms = string.Format(CultureInfo.InvariantCulture,
                                        "ControllerTypeID={0} and Name='{1}'", controllerIdentity, alarmName);

                // is this alarm already in the database?
                string query = AlarmsDB.ReadAllDataFromTableWhereCommand("AlarmStructures",
                                                                         cmdWhereAlarms);
                // An existing row with the same controller type and name is reused, so the same
                // alarm name is never stored twice for one controller type.
                dataReader = AlarmsDB.ReadData(query);
                if (dataReader != null && dataReader.Read())
                {
                    // The column value goes through ToString before conversion, so any numeric
                    // storage type returned by the reader converts the same way.
                    alarmID = Convert.ToInt32(dataReader["AlarmStructureID"].ToString(),
                        CultureInfo.InvariantCulture);
                    bDataAlreadyExists = true;
                }
                dataReader.Close();
                dataReader.Dispose();

                // A new structure and its text are written only when the lookup found nothing;
                // otherwise the existing ID is returned unchanged.
                if (!bDataAlreadyExists)
                {
                    // GetMLID escapes quotes itself, so it gets the raw name. AddMLString does not
                    // escape, so it gets the already escaped alarmName.
                    int mlID = GetMLID(Utils.DEFAULT_LANGUAGE, alarm[Utils.DEFAULT_LANGUAGE]);
                    if (mlID == -1)
                    {
                        // A text not yet present in the default language gets a fresh ID, one
                        // above the current maximum. For example, a maximum of 41 gives 42.
                        mlID = GetNextMLID();
                        AddMLString(mlID, Utils.DEFAULT_LANGUAGE, alarmName);
                    }

                    // add the alarm record to the AlarmStructures table
                    cmd = new StringBuilder();
                    cmd.Append("insert into AlarmStructures (ControllerTypeID, Name, SecurityLevel, MLStringID) values (");
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", controllerIdentity));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}', ", alarmName));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", alarm.SecurityLevel));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}) ", mlID));

                    // ExecuteQuery returns the affected row count. The ID is read back only when a
                    // row was actually inserted, and otherwise stays -1.
                    if (AlarmsDB.ExecuteQuery(cmd.ToString()) > 0)
                    {
                        // find the alarm structure ID
                        dataReader = AlarmsDB.ReadData(query);
                        if (dataReader != null && dataReader.Read())
                        {
                            alarmID = Convert.ToInt32(dataReader["AlarmStructureID"].ToString(),
                                                CultureInfo.InvariantCulture);
                        }
                        dataReader.Close();
                        dataReader.Dispose();
                    }
                }
            }
            catch (Exception e)
            {
                // Errors are logged and swallowed. The caller then gets -1, or an ID that was
                // already found before the failure.
                ex = e;
                log.Error(ex);
            }
            finally
            {
                // This covers paths where an exception skipped the closes inside the try block.
                if (dataReader != null)
                {
                    dataReader.Close();
                    dataReader.Dispose();
                }
            }
                
            return alarmID;
        }

		/// <summary>
		/// Finds an alarm log entry in the AlarmLog table and returns its LogID if found.
		/// </summary>
		/// <param name="alarmIdentity">The alarm structure id containing the alarm reference data.</param>
		/// <param name="bitNumber">The bit number within the alarm structure.</param>
		/// <param name="overrideNumber">The override number extracted from the alarm name. (Not Used Now)</param>
		/// <param name="alarmActive">The alarm state: 0 = safe, 1 = alarmed.</param>
		/// <param name="time">The time and fractional time of the event.</param>
		/// <returns>The log entry LogID if found, -1 otherwise.</returns>
		public int FindLogEntry(int alarmIdentity, int bitNumber, int overrideNumber,
			int alarmActive, System.DateTime time)
		{
			IDataReader dataReader = null;
			StringBuilder cmd;
			int logID = -1;

			try
			{
				// find the log entry in the AlarmLog table
				cmd = new StringBuilder();
				// OverrideNumber is not part of the match, so entries that differ only in that
				// value count as the same entry.
				cmd.Append(string.Format(CultureInfo.InvariantCulture, "AlarmStructureID={0}", alarmIdentity));
				cmd.Append(string.Format(CultureInfo.InvariantCulture, " and BitNumber={0}", bitNumber));
				cmd.Append(string.Format(CultureInfo.InvariantCulture, " and AlarmActive={0}", alarmActive));
				// Time is stored to the whole second in the sortable "s" pattern, and milliseconds
				// go in TimeFraction. 12:00:01.250 matches Time ending 12:00:01 and TimeFraction
				// 250.
				cmd.Append(string.Format(CultureInfo.InvariantCulture, " and Time='{0}'",
										time.ToString("s", CultureInfo.InvariantCulture)));
				cmd.Append(string.Format(CultureInfo.InvariantCulture, " and TimeFraction={0}", time.Millisecond));

				string query = AlarmsDB.ReadAllDataFromTableWhereCommand("AlarmLog", cmd.ToString());
				dataReader = AlarmsDB.ReadData(query);
				// Only the first matching row is used, and -1 means no match or a failed query.
				if (dataReader != null && dataReader.Read())
				{
					logID = Convert.ToInt32(dataReader["LogID"].ToString(),
						CultureInfo.InvariantCulture);
				}
				dataReader.Close();
				dataReader.Dispose();
			}
			catch (Exception e)
			{
				log.Error(e);
			}
			finally
			{
				if (dataReader != null)
				{
					dataReader.Close();
					dataReader.Dispose();
				}
			}

			return logID;
		}

		/// <summary>
		/// Finds an alarm log entry in the AlarmLog table and returns its LogID if found.
		/// </summary>
		/// <param name="alarmIdentity">The alarm structure id containing the alarm reference data.</param>
		/// <param name="bitNumber">The bit number within the alarm structure.</param>
		/// <param name="overrideNumber">The override number extracted from the alarm name. (Not Used Now)</param>
		/// <param name="alarmActive">The alarm state: 0 = safe, 1 = alarmed.</param>
		/// <param name="time">A CTime object containing the time of the event.</param>
		/// <param name="timeFraction">A fractional time value of the event with msec intervals.</param>
		/// <returns>The log entry LogID if found, -1 otherwise.</returns>
		public int FindLogEntry(int alarmIdentity, int bitNumber, int overrideNumber,
			int alarmActive, CTime time, int timeFraction)
		{
			// The fraction is added as milliseconds, so values of 1000 or more roll into the
			// seconds. A fraction of 1250 adds one second and stores TimeFraction 250.
			var eventTime = GetTime(time);
			eventTime = eventTime.AddMilliseconds(timeFraction);
			return FindLogEntry(alarmIdentity, bitNumber, overrideNumber, alarmActive, eventTime);
		}

		/// <summary>
		/// This function inserts a new log entry in the alarm log table.
		/// The function first checks to see if the entry already exists in the board.
		/// </summary>
		/// <param name="alarmIdentity">The alarm structure id containing the alarm reference data.</param>
		/// <param name="bitNumber">The bit number within the alarm structure.</param>
		/// <param name="overrideNumber">The override number extracted from the alarm name. (Not Used Now)</param>
        /// <param name="alarmActive">The alarm state: 0 = safe, 1 = alarmed.</param>
		/// <param name="time">The time and fractional time of the event.</param>
		/// <returns>A log identifier corresponding to the new log record.</returns>
		unsafe
		public int AddLogEntry(int alarmIdentity, int bitNumber, int overrideNumber,
			int alarmActive, System.DateTime time, int* newEntry)
		{
			// initialize variables
            StringBuilder cmd;
            // *newEntry starts at 0, so callers see 0 when the entry already existed or the insert
            // failed. It becomes 1 only after a row is inserted.
            int logID;
			*newEntry = 0;

            IDataReader dataReader = null;
		
			// perform the sqlite queries

			// first check to see if this alarm is in the alarms databaset
			logID = FindLogEntry ( alarmIdentity, bitNumber, overrideNumber, alarmActive, time );
            // An existing entry is returned as it is, and its SortID is not touched again.
            if ( logID < 0 )
            {
                cmd = new StringBuilder();

			    try
			    {
                    // add the file record to the AlarmLog table
                    cmd.Append("insert into AlarmLog (AlarmStructureID, BitNumber, OverrideNumber," + 
                                    "AlarmActive,Time,TimeFraction) values (");
				    // The value order must follow the column list above.
				    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", alarmIdentity));
				    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", bitNumber));
				    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", overrideNumber));
				    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", alarmActive));
                    // Time and TimeFraction are written with the same split as FindLogEntry, so
                    // the read-back right after the insert finds this row.
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}', ",
                                    time.ToString("s", CultureInfo.InvariantCulture)));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}) ", time.Millisecond));

				    if (AlarmsDB.ExecuteQuery(cmd.ToString()) > 0)
				    {
					    // find the log entry ID
					    logID = FindLogEntry ( alarmIdentity, bitNumber, overrideNumber,
						    alarmActive, time );
					    *newEntry = 1;
				    }

                    // Get and update the unique SortID
                    int sortId = GetSortID(AlarmSOE.Alarm, logID);
                    // The SortID comes from the shared AlarmSOE_SortIDs table, so alarm and SOE
                    // entries share one numbering in insertion order.
                    string cmdSortId = string.Format(CultureInfo.InvariantCulture,
                        "Update AlarmLog set SortID = {0} where LogID = {1}", sortId, logID);
                    _mainDb.ExecuteQuery(cmdSortId);
                }
                catch (Exception e)
                {
                    log.Error(e);
                    // The generated SQL is logged to show what failed.
                    log.Verbose(cmd.ToString());
                }
                finally
                {
                    if (dataReader != null)
                    {
                        dataReader.Close();
                        dataReader.Dispose();
                    }
                }
            }
			return logID;
		}

		/// <summary>
		/// This function inserts a new log entry in the alarm log table.
		/// The function first checks to see if the entry already exists in the board.
		/// </summary>
		/// <param name="alarmIdentity">The alarm structure id containing the alarm reference data.</param>
		/// <param name="bitNumber">The bit number within the alarm structure.</param>
        /// <param name="overrideNumber">The override number extracted from the alarm name. (Not Used Now)</param>
		/// <param name="alarmActive">The alarm state: 0 = safe, 1 = alarmed.</param>
		/// <param name="time">A CTime object containing the time of the event.</param>
		/// <param name="timeFraction">A fractional time value of the event with msec intervals.</param>
		/// <returns>A log identifier corresponding to the new log record.</returns>
		unsafe
		public int AddLogEntry(int alarmIdentity, int bitNumber, int overrideNumber,
			int alarmActive, CTime time, int timeFraction, int * newEntry)
		{
            // The fraction is merged in the same way as the CTime overload of FindLogEntry, so the
            // duplicate check and the insert agree.
            var eventTime = GetTime(time);
            eventTime = eventTime.AddMilliseconds(timeFraction);
            return AddLogEntry(alarmIdentity, bitNumber, overrideNumber, alarmActive, eventTime, newEntry);
		}

        /// <summary>
        /// This function inserts a new alarm description log record in the alarm description table.
        /// The function first checks to see if the record already exists and returns the logID if found.
        /// </summary>
        /// <param name="alarmIdentity">The alarm structure id containing the alarm description.</param>
        /// <param name="alarm">The alarm bit number within the alarm structure.</param>
        /// <returns>A log identifier corresponding to the new log record.</returns>
        public int AddDescription(int alarmIdentity, AlarmLogEntry alarm)
        {
            IDataReader dataReader = null;
            StringBuilder cmdWhere = null;
            string cmdDesc = null;
            Exception ex = null;
            int descID = -1;
            bool bDataAlreadyExists = false;

            // This starts as an empty string so the verbose log in the catch block always has a
            // value, even if building the command failed.
            cmdDesc = String.Empty;

            try
            {
                cmdWhere = new StringBuilder();
                cmdWhere.Append(string.Format(CultureInfo.InvariantCulture, "AlarmStructureID={0}", alarmIdentity));
                cmdWhere.Append(string.Format(CultureInfo.InvariantCulture, " and BitNumber={0}", alarm.BitNumber));
                // OverrideNumber is always 0 both here and in the insert, so lookups keep matching
                // inserted rows.
                cmdWhere.Append(" and OverrideNumber=0");

                // is this alarm description already in the database?
                cmdDesc = AlarmsDB.ReadAllDataFromTableWhereCommand("AlarmDescriptions", cmdWhere.ToString());
                dataReader = AlarmsDB.ReadData(cmdDesc);
                if (dataReader != null && dataReader.Read())
                {
                    // The returned identifier is the StringID column of AlarmDescriptions.
                    descID = Convert.ToInt32(dataReader["StringID"].ToString(),
                        CultureInfo.InvariantCulture);
                    bDataAlreadyExists = true;
                }
                dataReader.Close();
                dataReader.Dispose();

                // A description already stored for this structure and bit is returned without
                // being rewritten.
                if (!bDataAlreadyExists)
                {
                    StringBuilder Cmd;
                    // The raw description goes to GetMLID, which escapes it itself. AddMLString
                    // below gets it pre-escaped.
                    int mlID = GetMLID(Utils.DEFAULT_LANGUAGE, alarm.get_Description(Utils.DEFAULT_LANGUAGE));
                    if (mlID == -1)
                    {
                        mlID = GetNextMLID();
                        AddMLString(mlID, Utils.DEFAULT_LANGUAGE, alarm.get_Description(Utils.DEFAULT_LANGUAGE).Replace("'", "''"));
                    }

                    // add the file record to the AlarmDescriptions table
                    Cmd = new StringBuilder();
                    Cmd.Append("insert into AlarmDescriptions (AlarmStructureID, BitNumber, OverrideNumber," +
                                    "Description,MLStringID) values (");
                    Cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", alarmIdentity));
                    Cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", alarm.BitNumber));
                    // A constant 0 is written to stay consistent with the lookup filter above.
                    Cmd.Append(string.Format(CultureInfo.InvariantCulture, "0, "));     //not used
                    Cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}', ", alarm.get_Description(Utils.DEFAULT_LANGUAGE).Replace("'", "''")));    
                    Cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}) ", mlID));

                    // The read-back reuses the same lookup command, so it finds the row just
                    // inserted.
                    if (AlarmsDB.ExecuteQuery(Cmd.ToString()) > 0)
                    {
                        // find the alarm structure ID
                        dataReader = AlarmsDB.ReadData(cmdDesc);
                        if (dataReader != null && dataReader.Read())
                        {
                            descID = Convert.ToInt32(dataReader["StringID"].ToString(),
                                                CultureInfo.InvariantCulture);
                        }
                        dataReader.Close();
                        dataReader.Dispose();
                    }
                }
            }
            catch (Exception e)
            {
                // On failure the caller gets -1, or the StringID already found.
                ex = e;
                log.Error(ex);
                log.Verbose(cmdDesc);
            }
            finally
            {
                if (dataReader != null)
                {
                    dataReader.Close();
                    dataReader.Dispose();
                }
            }

            return descID;
        }

        /// <summary>
        /// Adds a state of event record to the SOE database.
        /// </summary>
        /// <param name="controllerID">The unique identity of the controller connecgted.</param>
        /// <param name="time">The time of the SOE event.</param>
        /// <param name="state">The state at the SOE event.</param>
        /// <param name="blockName">The name of the control block the port belongs to.</param>
        /// <param name="portName">The port name that changed state.</param>
        /// <returns>An int ID of the record in the database.</returns>
        public int AddSOEentry(int controllerID, System.DateTime time,
                                    int state, string blockName, string portName, string description)
        {
            StringBuilder cmd;
            int logID;

            IDataReader dataReader = null;

            // first check to see if this SOE exists already
            logID = FindSOE_Entry(controllerID, time, state, blockName, portName, description);
            if (logID < 0)
            {
                cmd = new StringBuilder();

                try
                {
                    // add the file record to the AlarmLog table
                    cmd.Append("insert into SOE (ControllerID, BlockName, PortName, State, Time, TimeFraction, Description) values (");
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", controllerID));
                    // Names and the description are escaped in the same way as in FindSOE_Entry,
                    // so the read-back after the insert matches.
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}', ", EscapeQuotes(blockName)));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}', ", EscapeQuotes(portName)));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", state));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}', ", 
                                    time.ToString("s", CultureInfo.InvariantCulture)));
                    // Milliseconds go in their own column, alongside the whole-second "s" time, as
                    // in the alarm log.
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", time.Millisecond));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}') ", EscapeQuotes(description)));

                    if (AlarmsDB.ExecuteQuery(cmd.ToString()) > 0)
                    {
                        // find the SOE ID
                        logID = FindSOE_Entry(controllerID, time, state, blockName, portName, description);
                    }

                    // Get and update the unique SortID
                    int sortId = GetSortID(AlarmSOE.SOE, logID);
                    string cmdSortId = string.Format(CultureInfo.InvariantCulture,
                        "Update SOE set SortID = {0} where LogID = {1}", sortId, logID);
                    _mainDb.ExecuteQuery(cmdSortId);
                }
                catch (Exception e)
                {
                    log.Error(e);
                    log.Verbose(cmd.ToString());
                }
                finally
                {
                    if (dataReader != null)
                    {
                        dataReader.Close();
                        dataReader.Dispose();
                    }
                }
            }
            return logID;
        }

        /// <summary>
        /// Finds an SOE entry in the SOE table of the alarms database and returns it LogID if found.
        /// </summary>
        /// <param name="controllerID">The unique ID of the controller connected.</param>
        /// <param name="time">The time stamp of the SOE entry.</param>
        /// <param name="state">The state of the SOE entry.</param>
        /// <param name="blockName">The name of the control block.</param>
        /// <param name="portName">The port name within the block of the value.</param>
        /// <returns>The SOE entry LogID if found, -1 otherwise.</returns>
        private int FindSOE_Entry(int controllerID, System.DateTime time,
                                            int state, string blockName, string portName, string description)
        {
            IDataReader dataReader = null;
            StringBuilder cmd;
            int logID = -1;

            try
            {
                // find the log entry in the SOE table
                cmd = new StringBuilder();
                cmd.Append(string.Format(CultureInfo.InvariantCulture, "ControllerID={0}", controllerID));
                // These values must be escaped exactly as in AddSOEentry, or the duplicate check
                // and the read-back would miss stored rows.
                cmd.Append(string.Format(CultureInfo.InvariantCulture, " and BlockName='{0}'", EscapeQuotes(blockName)));
                cmd.Append(string.Format(CultureInfo.InvariantCulture, " and PortName='{0}'", EscapeQuotes(portName)));
                cmd.Append(string.Format(CultureInfo.InvariantCulture, " and State={0}", state));
                cmd.Append(string.Format(CultureInfo.InvariantCulture, " and Description='{0}'", EscapeQuotes(description)));
                cmd.Append(string.Format(CultureInfo.InvariantCulture, " and Time='{0}'",
                                        time.ToString("s", CultureInfo.InvariantCulture)));
                cmd.Append(string.Format(CultureInfo.InvariantCulture, " and TimeFraction={0}", time.Millisecond));

                // is this alarm already in the alarms database?
                string query = AlarmsDB.ReadAllDataFromTableWhereCommand("SOE", cmd.ToString());
                dataReader = AlarmsDB.ReadData(query);
                if (dataReader != null && dataReader.Read())
                {
                    logID = Convert.ToInt32(dataReader["LogID"].ToString(),
                        CultureInfo.InvariantCulture);
                }
                dataReader.Close();
                dataReader.Dispose();
            }
            catch (Exception e)
            {
                log.Error(e);
            }
            finally
            {
                if (dataReader != null)
                {
                    dataReader.Close();
                    dataReader.Dispose();
                }
            }
            
            return logID;
        }

        /// <summary>
        /// Doubles single quotes so the value can be placed inside an SQLite string literal.
        /// </summary>
        /// <param name="value">The value to escape.</param>
        /// <returns>The escaped value, or the value itself when it is null.</returns>
        private static string EscapeQuotes(string value)
        {
            // Null passes through unchanged, and only single quotes are doubled. "O'Hare" becomes
            // "O''Hare".
            return value == null ? value : value.Replace("'", "''");
        }

        /// <summary>
        /// Get the unique SortID of the passed AlarmLog or SOE ID.
        /// </summary>
        /// <param name="entryType">Defines if it is an alarm or SOE.</param>
        /// <param name="entryID">The database ID of the entry.</param>
        /// <returns>The unique SortID - if the function fails it return -1.</returns>
        private int GetSortID(AlarmSOE entryType, int entryID)
        {
            IDataReader dataReader = null;
            StringBuilder cmd;
            int sortID = -1;
            int alarmID, soeID;

            // Only one side of the pair carries the entry ID, and the other side is -1. An unknown
            // type gives -1 for both.
            if (entryType == AlarmSOE.Alarm)
            {
                alarmID = entryID;
                soeID = -1;
            }
            else if (entryType == AlarmSOE.SOE)
            {
                alarmID = -1;
                soeID = entryID;
            }
            else
            {
                alarmID = -1;
                soeID = -1;
            }

            StringBuilder cmdId = new StringBuilder();
            // The SortID is generated by the database on insert and then read back using the
            // (AlarmID, SoeID) pair just written.
            cmdId.Append("Insert into AlarmSOE_SortIDs (AlarmID, SoeID) values");
            cmdId.Append(string.Format(CultureInfo.InvariantCulture,
                       " ({0}, {1})", alarmID, soeID));

            try
            {
                // insert the new SortID
                if (_mainDb.ExecuteQuery(cmdId.ToString()) > 0)
                {
                    // now get the SortID
                    cmd = new StringBuilder();
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, "AlarmID={0}", alarmID));
                    cmd.Append(string.Format(CultureInfo.InvariantCulture, " and SoeID={0}", soeID));

                    string query = _mainDb.ReadAllDataFromTableWhereCommand("AlarmSOE_SortIDs", cmd.ToString());
                    dataReader = AlarmsDB.ReadData(query);
                    // -1 is returned when the insert affected no rows, or when no row matches the
                    // pair.
                    if (dataReader != null && dataReader.Read())
                    {
                        sortID = Convert.ToInt32(dataReader["SortID"].ToString(),
                            CultureInfo.InvariantCulture);
                    }
                    dataReader.Close();
                    dataReader.Dispose();
                }
            }
            catch (Exception e)
            {
                log.Error(e);
            }
            finally
            {
                if (dataReader != null)
                {
                    dataReader.Close();
                    dataReader.Dispose();
                }
            }
            
            return sortID;
        }

        /// <summary>
        /// Adds a new MLString record to the database.
        /// </summary>
        /// <param name="mlID">The unique MLID number for the current language.</param>
        /// <param name="language">The two character name of the current language.</param>
        /// <param name="value">The translated string value for the specific language.</param>
        private void AddMLString(int mlID, string language, string value)
        {
            try
            {
                // The value must already be escaped by the caller. The language is inserted as it
                // is.
                StringBuilder cmd = new StringBuilder();
                cmd.Append("insert into MLStrings (MLStringID, Language, Value) values (");
                cmd.Append(string.Format(CultureInfo.InvariantCulture, "{0}, ", mlID));
                cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}', ", language));
                cmd.Append(string.Format(CultureInfo.InvariantCulture, "'{0}') ", value));

                AlarmsDB.ExecuteQuery(cmd.ToString());
            }
            catch (Exception e)
            {
                log.Error(e);
            }
        }

        /// <summary>
        /// Get the MLString ID (MLID) from the MLStrings table containing the
        /// ML Strings for all AlarmStructures, AlarmDescriptions, and SOE Descriptions.
        /// </summary>
        /// <param name="language">The language of the alarms.</param>
        /// <param name="value">The name of the alarm or description.</param>
        /// <returns>A string ID or -1 if not found or if something else went wrong.</returns>
        private int GetMLID(string language, string value)
        {
            IDataReader dataReader = null;
            StringBuilder cmd;
            int mlID = -1;

            try
            {
                cmd = new StringBuilder();
                // Both language and value must match. The same text in another language has its
                // own row.
                cmd.Append(string.Format(CultureInfo.InvariantCulture, "Language='{0}'", language));
                // Quotes are escaped here, so callers pass the raw text.
                cmd.Append(string.Format(CultureInfo.InvariantCulture, " and Value='{0}'", value.Replace("'", "''")));

                // is this string already in the alarms database?
                string query = _mainDb.ReadAllDataFromTableWhereCommand("MLStrings", cmd.ToString());
                dataReader = AlarmsDB.ReadData(query);
                if (dataReader != null && dataReader.Read())
                {
                    mlID = Convert.ToInt32(dataReader["MLStringID"].ToString(),
                        CultureInfo.InvariantCulture);
                }
                dataReader.Close();
                dataReader.Dispose();
            }
            catch (Exception e)
            {
                log.Error(e);
            }
            finally
            {
                if (dataReader != null)
                {
                    dataReader.Close();
                    dataReader.Dispose();
                }
            }
            
            return mlID;
        }

        /// <summary>
        /// Returns the next avaible MLID in the MLStrings table.
        /// </summary>
        /// <returns>A long integer containing the next avaible MLID.</returns>
        private int GetNextMLID()
        {
            IDataReader dataReader = null;
            int mlID = -1;

            try
            {
                // The result is aliased as "id" so it can be read by name below.
                string query = "Select MAX(MLStringID) id from MLStrings";
                dataReader = AlarmsDB.ReadData(query);
                if (dataReader != null && dataReader.Read())
                {
                    mlID = Convert.ToInt32(dataReader["id"].ToString(),
                        CultureInfo.InvariantCulture);
                    // The next ID is one above the current maximum. It is not reserved, so calling
                    // this twice before inserting gives the same value.
                    mlID = mlID + 1;
                }
                dataReader.Close();
                dataReader.Dispose();
            }
            catch (Exception e)
            {
                log.Error(e);
            }
            finally
            {
                if (dataReader != null)
                {
                    dataReader.Close();
                    dataReader.Dispose();
                }
            }

            return mlID;
        }
        #endregion
    }
}
