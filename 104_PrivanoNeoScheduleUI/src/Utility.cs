/*
 * Opens the schedule-date change dialog only after a series of checks against business-layer data,
 * and passes message output through to the business layer. Both ChangeScheduleDateTime overloads
 * create a Watch and call CheckChangeScheduleDateTime, which reads the next list and the change
 * list for the same protocol, user, file, flow and schedule. frmScheduleChange opens only when no
 * check blocks the change. The NEXT overload also runs CheckChangeStatus first and loads settings
 * after the checks. The SCHEDULE overload loads settings first and stops when there are none.
 */
using System;
using System.Data;
using System.Windows.Forms;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Schedule.UI.Resources;

namespace Privano.Neo.Schedule.UI
{
	/// <summary>
	/// 予定変更機能のユーティリティ
	/// </summary>
	/// <remarks>
	/// 予定変更機能メソッドを提供します。
	/// </remarks>
	public class Utility
	{
		#region public static method ////////////////////////////////////////////////////////////

		/// <summary>
		/// メッセージを出力します。
		/// </summary>
		/// <param name="id">ID</param>
		/// <param name="variables">置換語リスト（{0}は、０からリストの順に置換）</param>
		public static void PutInfo( string id, params string[] variables )
		{
			// Passes the id and replacement words unchanged to the business layer; PutWarn and
			// PutError below do the same for their levels.
			BusinessLogics.PutInfo( id, variables );
		}

		/// <summary>
		/// メッセージを出力します。
		/// </summary>
		/// <param name="id">ID</param>
		/// <param name="variables">置換語リスト（{0}は、０からリストの順に置換）</param>
		public static void PutWarn( string id, params string[] variables )
		{
			BusinessLogics.PutWarn( id, variables );
		}

		/// <summary>
		/// メッセージを出力します。
		/// </summary>
		/// <param name="id">ID</param>
		/// <param name="variables">置換語リスト（{0}は、０からリストの順に置換）</param>
		public static void PutError( string id, params string[] variables )
		{
			BusinessLogics.PutError( id, variables );
		}

		#endregion
		#region public method ///////////////////////////////////////////////////////////////////

		/// <summary>
		/// 開始日の変更
		/// </summary>
		/// <param name="protocol">プロトコル</param>
		/// <param name="flow">手順書Code</param>
		/// <param name="user">ユーザCode</param>
		/// <param name="file">ファイル</param>
		/// <param name="schedule">予定表Code</param>
		/// <param name="scheduleDateTime">新しい予定日</param>
		/// <param name="status">. Cancel : 中止, Change : 予定変更, NoChange : 予定変更なし</param>
		/// <param name="prevDateTime">変更前の予定日</param>
		/// <param name="prevScheduleDateTime">事前予定日</param>
		/// <param name="listdisplaytime">予定日変更起動時間</param>
		/// <returns>true:成功 false:キャンセル or エラー</returns>
		public bool ChangeScheduleDateTime( string protocol, string flow, string user, string file, string schedule, DateTime scheduleDateTime, string status, DateTime prevDateTime, DateTime prevScheduleDateTime, DateTime listdisplaytime )
		{
			Watch biz = new Watch();
			Watch.ListType listtype = Watch.ListType.NEXT;

			// If the status check returns true, the method returns true at once, before any list
			// is read or the dialog is shown.
			if ( biz.CheckChangeStatus( protocol, flow, user, file, schedule, scheduleDateTime, prevScheduleDateTime, prevDateTime, listdisplaytime ) )
			{
				return true;
			}

			if ( CheckChangeScheduleDateTime( listtype, protocol, flow, user, file, schedule, scheduleDateTime, prevDateTime, status ) )
			{
				return true;
			}

			// Settings are loaded only after both checks pass, so a blocked change never reads
			// them.
			DataSet ds = biz.InitialSetting();

			biz.GetSettingList( ds, protocol, user, file, flow, schedule );

			// Unlike the SCHEDULE overload, this one also passes prevScheduleDateTime to the form.
			frmScheduleChange frm = new frmScheduleChange( listtype, ds, protocol, user, file, flow, schedule, scheduleDateTime, status, prevDateTime, prevScheduleDateTime )
			{
				StartPosition = FormStartPosition.CenterParent
			};

			// Only Cancel gives false; OK or any other dialog result counts as success.
			if ( frm.ShowDialog() == DialogResult.Cancel )
			{
				return false;
			}

			return true;
		}

		/// <summary>
		/// 開始日の変更
		/// </summary>
		/// <param name="protocol">プロトコル</param>
		/// <param name="flow">手順書Code</param>
		/// <param name="user">ユーザCode</param>
		/// <param name="file">ファイル</param>
		/// <param name="schedule">予定表Code</param>
		/// <param name="scheduleDateTime">新しい予定日</param>
		/// <param name="status">. Cancel : 中止, Change : 予定変更, NoChange : 予定変更なし</param>
		/// <param name="prevDateTime">変更前の予定日</param>
		/// <returns>true:成功 false:キャンセル or エラー</returns>
		public bool ChangeScheduleDateTime( string protocol, string flow, string user, string file, string schedule, DateTime scheduleDateTime, string status, DateTime prevDateTime )
		{
			Watch biz = new Watch();

			Watch.ListType listtype = Watch.ListType.SCHEDULE;

			DataSet ds = biz.InitialSetting();

			biz.GetSettingList( ds, protocol, user, file, flow, schedule );

			// An empty first settings table stops the call: the error text joins two statements
			// with a line break, and the method returns true without opening the dialog.
			if ( ds.Tables[0].Rows.Count < 1 )
			{
				Common.ShowMessageError( Statements.MessageOfNotSettingData + "\r\n" + Statements.UpdateScheduleList, Statements.TitleOfChangeScheduleDateTime );
				return true;
			}

			// Status is passed empty here. Because listtype is SCHEDULE, the status-dependent
			// branch in the check is never taken.
			if ( CheckChangeScheduleDateTime( listtype, protocol, flow, user, file, schedule, scheduleDateTime, prevDateTime, string.Empty ) )
			{
				return true;
			}

			frmScheduleChange frm = new frmScheduleChange( listtype, ds, protocol, user, file, flow, schedule, scheduleDateTime, status, prevDateTime );

			if ( frm.ShowDialog() == DialogResult.Cancel )
			{
				return false;
			}

			return true;
		}

		#endregion

		#region public Method /////////////////////////////////////////////////////////////////////////////////////////////

		/// <summary>
		/// 変更対象スケジュールかチェックします。
		/// </summary>
		/// <param name="listtype">リストの種類</param>
		/// <param name="protocol">プロトコル</param>
		/// <param name="flow">手順書Code</param>
		/// <param name="user">ユーザCode</param>
		/// <param name="file">ファイル</param>
		/// <param name="schedule">予定表Code</param>
		/// <param name="scheduleDateTime">新しい予定日</param>
		/// <param name="status">. Cancel : 中止, Change : 予定変更, NoChange : 予定変更なし</param>
		/// <param name="prevDateTime">変更前の予定日</param>
		/// <returns>true:変更不可 false:変更可</returns>
		public bool CheckChangeScheduleDateTime( Watch.ListType listtype, string protocol, string flow, string user, string file, string schedule, DateTime scheduleDateTime, DateTime prevDateTime, string status )
		{
			bool returnVal = false;

			Watch biz = new Watch();

			DataSet dsNext = biz.InitialNextList();

			biz.GetNextList( dsNext );

			DataSet dsChange = biz.InitialChangeList();

			string state = string.Empty;

			// Any executing entry in the next list blocks every change, whatever its key.
			if ( biz.IsExecutingCheck( dsNext ) )
			{
				Common.ShowMessageError( Statements.ExecutingSchedule, Statements.TitleOfChangeScheduleDateTime );
				return true;
			}

			biz.GetChangeList( dsChange, protocol, user, file, flow, schedule, scheduleDateTime, prevDateTime );

			// When there is no change row, only the NEXT list blocks, and only for a Cancel status
			// or a previous date other than MinValue; every other case falls through to false.
			if ( dsChange.Tables[0].Rows.Count < 1 )
			{
				if ( listtype.Equals( Watch.ListType.NEXT )
					&& ( status.Equals( "Cancel" ) || prevDateTime != DateTime.MinValue ) )
				{
					biz.ShowMessage( listtype );
					return true;
				}
			}
			else
			{
				// Only the first row of the change list is examined.
				state = Common.TryParseString( dsChange.Tables[0].Rows[0]["Status"] );

				DateTime d = Common.TryParseDateTime( dsChange.Tables[0].Rows[0]["ChangeDateTime"].ToString() );
				// Cancel is tested before the date comparison, so a cancelled row blocks even when
				// its date matches the requested one.
				if ( dsChange.Tables[0].Rows[0]["Status"].Equals( "Cancel" ) )
				{
					biz.ShowMessage( listtype );
					return true;
				}
				else if ( d == scheduleDateTime )
				{
					// A row whose change date equals the requested date allows the change; for
					// example, change 10:00 and requested 10:00 gives false.
					return false;
				}
				else if ( state.Equals( "Change" )
						&& d != DateTime.Parse( "1900/01/01 00:00:00" ) )
				{
					// A Change row with a different date blocks unless its date equals the fixed
					// value parsed in the condition; for example, change 10:00 and requested 11:00
					// shows the message and returns true.
					biz.ShowMessage( listtype );
					return true;
				}
			}

			// Reached when no branch blocked; returnVal is never changed from false.
			return returnVal;
		}
		#endregion
	}
}
