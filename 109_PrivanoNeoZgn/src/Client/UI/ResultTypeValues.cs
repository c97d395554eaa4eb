/*
 * Outcome passed to ShowResult; Failure also adds the last log's details.
 */
namespace Privano.Neo.Zgn.Client.UI {
	public enum ResultTypeValues {
		Success,
		Failure,
		Cancel,
	}
}
