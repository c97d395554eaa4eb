namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// Result of clicking on a form button as DialogResult enum.
    /// </summary>
    public enum Results
    {
        /// <summary>
        /// Condition of Help IDOK (used internally to invoke a window and example viewer).
        /// </summary>
        Help = -1,

        /// <summary>
        /// Condition of IDOK (m_return = 0).
        /// </summary>
        Ok = 0,

        /// <summary>
        /// Condition of IDIGNORE or no preceding operation (m_return = 1).
        /// </summary>
        AfterTransmission = 1,

        /// <summary>
        /// Condition of operation in process (m_return = 2).
        /// </summary>
        Transmitting = 2,

        /// <summary>
        /// Condition of failed parameter check (m_return = 3).
        /// </summary>
        Parameters = 3,

        /// <summary>
        /// Condition of no remaining jobs due to file name pattern (m_return = 4).
        /// </summary>
        Exclusion = 4,

        /// <summary>
        /// Condition of the retry button was clicked (m_return = 5).
        /// </summary>
        BeforeTransmission = 5,

        /// <summary>
        /// Condition of cancelling processing due to IDCANCEL (m_return = 6).
        /// </summary>
        Cancelled = 6,

        /// <summary>
        /// Condition of no file receiving (m_return = 7).
        /// </summary>
        NoFileReceiving = 7,

        /// <summary>
        /// Condition of an error caused by an invalid license.
        /// </summary>
        License = 8,
    }
}
