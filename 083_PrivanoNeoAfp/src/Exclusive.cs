/*
 * Serialises work among instances of the same executable through a shared XML control file that
 * lists running processes. Each edit of that file happens only while holding a machine-wide named
 * mutex, plus a temp-folder lock file under Mono. Load appends this process with its UTC start
 * time. IsWaiting and IsExecutionPossible sort the rows by that time, drop rows whose process is
 * gone, renamed or not responding, and treat the earliest surviving row as the process whose turn
 * it is. Unload removes this process's row and deletes the file once it is empty.
 * DiscontinueWatching stops the polling loops.
 */
using System;
using System.Linq;
using System.IO;
using System.Data;
using System.Diagnostics;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Privano.Neo;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.Resources;

namespace Privano.Neo.Afp {
  public class Exclusive {
    #region CONSTANTS
    /// <summary>
    /// Member order matches the table's column order, which loadProcess relies on when it fills a
    /// new row by position.
    /// </summary>
    protected enum ExclusionControlColumns {
      StartingDateTime, Id, Name, Path
    };

    /// <summary>
    /// A zero timeout makes WaitOne a non-blocking attempt, so getMutex does its own waiting by
    /// sleeping between attempts.
    /// </summary>
    protected const int MUTEX_WAIT_INTERVAL = 0;
    protected const int MUTEX_WATCH_INTERVAL = 2000;
    protected const int PROCESS_WATCH_INTERVAL = 2000;
    /// <summary>
    /// read, write and delete make FILE_RETRY_COUNT + 1 = 17 attempts, sleeping
    /// PROCESS_WATCH_INTERVAL after each of the first 16 failures. That adds up to 16 × 2000 ms =
    /// 32 s of waiting before the last error is rethrown.
    /// </summary>
    protected const int FILE_RETRY_COUNT = 16;
    #endregion

    #region FIELDS & PROPERTIES
    public ExclusionStates ExclusionState { get; protected set; }
    protected string DEFAULT_GLOBAL_MUTEX = "PrivanoLiteNeo";
    /// <summary>
    /// Name of the shared mutex, without the Global\ prefix; it is also the base name of the Mono
    /// lock file.
    /// </summary>
    protected string gm;
    protected Mutex mutex;
    protected bool isDiscontinued;
    protected DataSet exclusionControl;
    protected string exclusionFilename;
    /// <summary>
    /// Reset and incremented once per mutex creation attempt in getMutex.
    /// </summary>
    protected int tryCounter;
    /// <summary>
    /// The callback's answer decides whether IsExecutionPossible keeps polling; a NotWait answer
    /// stops it at once.
    /// </summary>
    public delegate ExclusiveControlValues ConfirmToWaitCallback();
    protected ConfirmToWaitCallback confirmToWaitCallback;

    public void SetConfirmToWait( ConfirmToWaitCallback callback ) {
      confirmToWaitCallback = callback;
    }
    #endregion

    #region PROTECTED
    /// <summary>
    /// Loops until the mutex is owned, and under Mono the lock file as well, or until
    /// DiscontinueWatching is called. In the discontinued case mutex is left null, so every caller
    /// must check it before touching the control file.
    /// </summary>
    protected void getMutex() {
      Logging.DebugBegan();
      mutex = null;
      tryCounter = 0;

      while ( !this.isDiscontinued ) {
        // NOTE: 万が一ライセンス認証の度に終了してしまうので、mutex が Global なものになってしまった。(reference__0710_35_GM.7z 参照)
        Logging.Debug( "Challenge to get mutex." );
        try {
          this.tryCounter++;
          // When creation throws one of the two caught exception types, the loop sleeps 2 s and
          // tries again.
          mutex = new Mutex( false, string.Format( @"Global\{0}", gm ) );
        } catch ( Exception e ) when ( e is ApplicationException || e is UnauthorizedAccessException ) {
          Logging.DebugException( e );
          Logging.Debug( "Fail to get mutex." );
          Thread.Sleep( PROCESS_WATCH_INTERVAL );
          continue;
        }

        Logging.Debug( "Challenge to wait one." );
        if ( mutex.WaitOne( MUTEX_WAIT_INTERVAL, false ) ) {
          // If the Mono file lock cannot be taken, the mutex just acquired is released again so
          // another process can proceed.
          if ( lockAcrossProcesses() ) break;
          mutex.ReleaseMutex();
        }
        Logging.Debug( "Fail to wait one." );

        mutex.Close();
        mutex = null;
        Thread.Sleep( MUTEX_WATCH_INTERVAL );
      }
    }

    // Mono の名前付きミューテックスはプロセスの中だけで効くため、Mono ではプロセス間の排他を
    // 一時フォルダのロックファイル（<名前>.lock の先頭 1 バイトのロック）で取ります。プロセスが終わればロックは解けます。
    protected FileStream mutexFile;
    private bool lockAcrossProcesses() {
      // Outside Mono the named mutex already excludes other processes. A lock file that is already
      // held is reused rather than locked twice.
      if ( Type.GetType( "Mono.Runtime" ) == null || mutexFile != null ) return true;
      FileStream f = null;
      try {
        f = new FileStream( Path.Combine( Path.GetTempPath(), gm + ".lock" ), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite );
        // Lock throws IOException while another process holds byte 0, which makes this method
        // return false and getMutex retry.
        f.Lock( 0, 1 );
        mutexFile = f;
        return true;
      } catch ( IOException e ) {
        Logging.DebugException( e );
        if ( f != null ) f.Close();
        return false;
      }
    }

    // Mono の Process.Responding は常に false を返すため（自分自身でも）、Mono では応答ありとみなします。
    private static bool isResponding( Process pp ) {
      return Type.GetType( "Mono.Runtime" ) != null || pp.Responding;
    }

    /// <summary>
    /// Releases both the mutex and any Mono lock file; it does nothing if getMutex ended without
    /// owning the mutex.
    /// </summary>
    protected virtual void endMutex() {
      Logging.DebugBegan();
      if ( mutex == null ) {
        return;
      }
      // ReleaseMutex must run on the thread that acquired the mutex in getMutex.
      mutex.ReleaseMutex();
      mutex.Close();
      mutex = null;
      if ( mutexFile != null ) {
        mutexFile.Close();
        mutexFile = null;
      }
      Logging.Debug( "Released mutex." );
    }

    /// <summary>
    /// Like write and delete, this refuses to run unless the mutex is held, and retries transient
    /// sharing failures as timed at FILE_RETRY_COUNT.
    /// </summary>
    private void read( string path ) {
      Logging.DebugBegan();
      if ( mutex == null ) {
        throw new ApplicationFlowException( Causes.LicenseGeneral, ExceptionTypes.Inner, Statements.ExclusionCause1 );
      }
      for ( int i = 0; FILE_RETRY_COUNT >= i; i++ ) {
        try {
          using ( FileStream f = new FileStream( path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite ) ) {
            this.exclusionControl.ReadXml( f );
          }
          break;
        } catch ( Exception e ) {
          Logging.DebugException( e );
          // On the final attempt the last exception is passed to the caller instead of sleeping
          // again.
          if ( FILE_RETRY_COUNT == i ) {
            throw e;
          }
        }
        Thread.Sleep( PROCESS_WATCH_INTERVAL );
      }
    }

    private void write( string path ) {
      Logging.DebugBegan();
      if ( mutex == null ) {
        throw new ApplicationFlowException( Causes.LicenseGeneral, ExceptionTypes.Inner, Statements.ExclusionCause1 );
      }
      for ( int i = 0; FILE_RETRY_COUNT >= i; i++ ) {
        try {
          // The schema is written with the data, so the next reader can rebuild the table from the
          // file alone.
          exclusionControl.WriteXml( path, XmlWriteMode.WriteSchema );
          break;
        } catch ( Exception e ) {
          Logging.DebugException( e );
          if ( FILE_RETRY_COUNT == i ) {
            throw e;
          }
        }
        Thread.Sleep( PROCESS_WATCH_INTERVAL );
      }
    }

    private void delete( string path ) {
      Logging.DebugBegan();
      if ( mutex == null ) {
        throw new ApplicationFlowException( Causes.LicenseGeneral, ExceptionTypes.Inner, Statements.ExclusionCause1 );
      }
      for ( int i = 0; FILE_RETRY_COUNT >= i; i++ ) {
        try {
          File.Delete( path );
          break;
        } catch ( Exception e ) {
          Logging.DebugException( e );
          if ( FILE_RETRY_COUNT == i ) {
            throw e;
          }
        }
        Thread.Sleep( PROCESS_WATCH_INTERVAL );
      }
    }

    /// <summary>
    /// Appends the current process as a new row and saves the file. Any failure logs error 20201582
    /// with the process details, sets the state to Panic, releases the mutex and rethrows wrapped.
    /// </summary>
    protected virtual void loadProcess() {
      Logging.DebugBegan();
      Process p = Process.GetCurrentProcess();
      try {
        exclusionControl = new DataSet( "EC" );
        FileInfo fi = new FileInfo( this.exclusionFilename );
        // A missing or zero-length file has no schema to read, so the table layout comes from an
        // embedded resource instead.
        if ( fi.Exists && 0 < fi.Length ) {
          read( this.exclusionFilename );
        } else {
          // ファイルが存在しない、またはサイズが0バイトの場合はスキーマを読み込む
          var asm = System.Reflection.Assembly.GetExecutingAssembly();
          // The resource name is built from this type's namespace, for example
          // "<namespace>.Resources.<ExclusionControlPath>".
          string nm = ( new System.Diagnostics.StackTrace() ).GetFrame( 0 ).GetMethod().DeclaringType.Namespace;
          string src = string.Format( @"{0}.Resources.{1}", nm, Privano.Neo.Afp.Resources.Statements.ExclusionControlPath );
          using ( var stm = asm.GetManifestResourceStream( src ) ) {
            this.exclusionControl.ReadXmlSchema( stm );
          }
        }
        var row = this.exclusionControl.Tables[ 0 ].NewRow();
        row[ 0 ] = DateTime.Now.ToUniversalTime();
        row[ 1 ] = p.Id;
        row[ 2 ] = p.ProcessName;
        row[ 3 ] = p.MainModule.FileName;
        this.exclusionControl.Tables[ 0 ].Rows.Add( row );
        write( this.exclusionFilename );
      } catch ( Exception e ) {
        Logging.DebugException( e );
        StaticData.PutError( "20201582", new string[] { p.ProcessName, p.Id.ToString(), p.MainModule.FileName, e.Message } );
        ExclusionState = ExclusionStates.Panic;
        endMutex();
        throw new ApplicationFlowException( Causes.None, ExceptionTypes.Inner, e );
      }
    }

    /// <summary>
    /// Returns the Id of the earliest live process with this executable's name, or 0 if there is
    /// none. Stale rows found before it are deleted and the result is written back.
    /// </summary>
    protected virtual int referProcessFile() {
      Logging.DebugBegan();
      Process p = Process.GetCurrentProcess();
      int procId = 0;
      try {
        exclusionControl = new DataSet( "EC" );
        read( this.exclusionFilename );

        // StartTimes are stored in UTC, so sorting on them orders the processes by start
        // regardless of time zone.
        exclusionControl.Tables[ 0 ].DefaultView.Sort = "StartingDateTime";

        foreach ( DataRowView row in exclusionControl.Tables[ 0 ].DefaultView ) {
          Logging.Debug( string.Format( "■■■---{0}", (int)row[ "Id" ] ) );
          procId = (int)row[ "Id" ];
          // procId is reset to 0 on each skip, so the method returns 0 when no row survives.
          if ( !((string)row[ "Name" ]).Equals( p.ProcessName ) ) {
            Logging.Debug( string.Format( "    ■---Delete coz {0}", "It is difference from process." ) );
            row.Delete();
            procId = 0;
            continue;
          } else {
            try {
              // GetProcessById throws ArgumentException for an Id with no running process. A
              // reused Id running another program is caught by the name check that follows.
              Process pp = Process.GetProcessById( procId );
              if ( !pp.ProcessName.ToUpper().Equals( p.ProcessName.ToUpper() ) ) {
                Logging.Debug( string.Format( "    ■---Delete coz {0}", "ProcessName is not NeoAfp.exe." ) );
                row.Delete();
                procId = 0;
                continue;
              } else if ( !isResponding( pp ) ) {
                Logging.Debug( string.Format( "    ■---Delete coz {0}", "Id is not responding." ) );
                row.Delete();
                procId = 0;
                continue;
              }
            } catch ( ArgumentException ) {
              Logging.Debug( string.Format( "    ■---Delete coz {0}", "There is no id." ) );
              row.Delete();
              procId = 0;
              continue;
            }
          }
          // Rows after the first valid one are left untouched.
          Logging.Debug( string.Format( "    ■---Return {0} to source.", procId ) );
          break;
        }
        write( this.exclusionFilename );
      } catch ( Exception e ) {
        Logging.DebugException( e );
        StaticData.PutError( "20201582", new string[] { p.ProcessName, p.Id.ToString(), p.MainModule.FileName, e.Message } );
        ExclusionState = ExclusionStates.Panic;
        endMutex();
        throw new ApplicationFlowException( Causes.None, ExceptionTypes.Inner, e );
      }
      return procId;
    }

    /// <summary>
    /// Searches the sorted rows for a live entry whose Id is this process and deletes it. Stale
    /// rows are skipped but kept in the file.
    /// </summary>
    protected virtual int unloadProcessFile() {
      Logging.DebugBegan();
      int procId = 0;

      // Returns 0 without taking any action when the file is already gone.
      if ( !File.Exists( this.exclusionFilename ) ) {
        Logging.Debug( string.Format( "{0} has been removed.", this.exclusionFilename ) );
        return procId;
      }

      Process p = Process.GetCurrentProcess();
      try {
        exclusionControl = new DataSet( "EC" );
        read( this.exclusionFilename );
        exclusionControl.Tables[ 0 ].DefaultView.Sort = "StartingDateTime";

        foreach ( DataRowView row in exclusionControl.Tables[ 0 ].DefaultView ) {
          procId = (int)row[ "Id" ];
          if ( !((string)row[ "Name" ]).Equals( p.ProcessName ) ) {
            procId = 0;
            continue;
          } else {
            try {
              Process pp = Process.GetProcessById( procId );
              if ( !isResponding( pp ) ) {
                procId = 0;
                continue;
              }
            } catch ( ArgumentException e ) {
              Logging.DebugException( e );
              procId = 0;
              continue;
            }
            // Live rows of other instances stay in place; only this process's own row is removed.
            if ( procId != p.Id ) {
              procId = 0;
            } else {
              row.Delete();
              break;
            }
          }
        }

        // The file is deleted once no rows are left, so the next Load starts again from the
        // embedded schema.
        if ( 0 >= exclusionControl.Tables[ 0 ].Rows.Count ) {
          Logging.Debug( "■---ファイル削除" );
          delete( this.exclusionFilename );
        } else {
          Logging.Debug( "■---行削除の書き込み" );
          write( this.exclusionFilename );
        }
      } catch ( Exception e ) {
        Logging.DebugException( e );
        StaticData.PutError( "20201582", new string[] { p.ProcessName, p.Id.ToString(), p.MainModule.FileName, e.Message } );
        ExclusionState = ExclusionStates.Panic;
        endMutex();
        throw new ApplicationFlowException( Causes.None, ExceptionTypes.Inner, e );
      }
      return procId;
    }
    #endregion

    #region PUBLIC
    public Exclusive() {
      // For an executable named NeoAfp.exe this gives "PrivanoLiteNeoNeoAfp", so each executable
      // gets its own mutex and lock file.
      this.gm = string.Format( "{0}{1}", DEFAULT_GLOBAL_MUTEX, Path.GetFileNameWithoutExtension( Process.GetCurrentProcess().MainModule.FileName ) );
      mutex = null;
      exclusionControl = null;
      confirmToWaitCallback = null;
      this.exclusionFilename = string.Format( @"{0}\{1}", Privano.Neo.Common.GetNeoRoot(), Privano.Neo.Afp.Resources.Statements.ExclusionControlFilename );
      this.ExclusionState = ExclusionStates.Runnable;
    }

    /// <summary>
    /// The default constructor runs first, and then the mutex name is replaced by the given one.
    /// </summary>
    public Exclusive( string name ) : this() {
      gm = name;
    }

    public void StartExclusion() {
      Logging.DebugBegan();
      getMutex();
    }

    public void EndExclusion() {
      Logging.DebugBegan();
      endMutex();
    }

    /// <summary>
    /// Registers this process under the mutex, and holds the mutex only for the length of the file
    /// update.
    /// </summary>
    public virtual void Load() {
      Logging.DebugBegan();
      getMutex();
      if ( mutex != null ) {
        loadProcess();

        endMutex();
      }
    }

    /// <summary>
    /// 待機状態中であることを確認する
    /// </summary>
    public virtual bool IsWaiting() {
      Logging.DebugBegan();
      // Starts as true, so a watch discontinued before the mutex is obtained reports the process
      // as still waiting.
      bool answer = true;
      getMutex();
      if ( mutex != null ) {
        int procId = referProcessFile();
        endMutex();
        if ( Process.GetCurrentProcess().Id == procId ) {
          answer = false;
        }
      }
      return answer;
    }

    /// <summary>
    /// Returns true at once if this process is first in line. Otherwise it waits only when the
    /// caller allows waiting and the confirmation callback exists and does not answer NotWait.
    /// </summary>
    public virtual bool IsExecutionPossible( ExclusiveControlValues type ) {
      Logging.DebugBegan();
      bool answer = false;
      getMutex();
      if ( mutex != null ) {
        int procId = referProcessFile();
        endMutex();
        int thisProcId = Process.GetCurrentProcess().Id;
        if ( thisProcId == procId ) {
          answer = true;
        } else if ( type != ExclusiveControlValues.NotWait && confirmToWaitCallback != null && confirmToWaitCallback() != ExclusiveControlValues.NotWait ) {
          do {
            // In GUI mode this pumps pending window messages so the UI stays responsive during the
            // wait.
            if ( StaticData.Starter.Equals( StarterValues.Gui.ToString() ) ) {
              Application.DoEvents();
            }
            Thread.Sleep( PROCESS_WATCH_INTERVAL );

            getMutex();
            // A null mutex means DiscontinueWatching was called during getMutex, so the wait ends
            // with false.
            if ( mutex == null ) break;
            Logging.Debug( "■----Before ReferProcessFile" );
            procId = referProcessFile();
            Logging.Debug( "■----After ReferProcessFile" );
            endMutex();
            if ( thisProcId == procId ) {
              answer = true;
              break;
            }
          } while ( !this.isDiscontinued );
        }
      }
      return answer;
    }

    public virtual void Unload() {
      Logging.DebugBegan();
      getMutex();
      if ( mutex != null ) {
        unloadProcessFile();
        endMutex();
      }
    }

    /// <summary>
    /// Only sets the flag; the running loops read it at their next check, after any sleep in
    /// progress has finished.
    /// </summary>
    public virtual void DiscontinueWatching() {
      isDiscontinued = true;
    }
    #endregion
  }
}
