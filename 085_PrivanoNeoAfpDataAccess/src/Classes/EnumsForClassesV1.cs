/*
 * Enumerates application kinds and the named stages used to order applications, including forward,
 * backward and merge.
 */
namespace Privano.Neo.Afp.DataAccess.Classes
{
  #region - ApplicationFlows.xml -
  public enum ApplicationTypes
  {
    Any,
    Jxc,
    UserProgram
  }
  #endregion
  public enum OrderOfApplications
  {
    ForwardUserProgram, ForwardAny, Jxc, BackwardAny, Merge, BackwardUserProgram
  }
}
