/*
 * Defines an exception that carries a ResultCodes value alongside the message and inner exception;
 * constructors given no code use ResultCodes.None, and those given no text pass an empty message.
 */
using System;

namespace Privano.Neo.ChkSettings
{
    public class ChkSettingsException : Exception
    {
        /// <summary>
        /// Only the constructors below set this, but the protected setter lets derived exceptions
        /// change it later.
        /// </summary>
        public ResultCodes ResultCode { get; protected set; }
        public ChkSettingsException()
        {
            ResultCode = ResultCodes.None;
        }
        public ChkSettingsException(ResultCodes code, string message, Exception ex) : base(message, ex)
        {
            ResultCode = code;
        }

        public ChkSettingsException(ResultCodes code, string message) : base(message)
        {
            ResultCode = code;
        }

        /// <summary>
        /// Chains with string.Empty, so Message ends up empty rather than the base class's default
        /// text.
        /// </summary>
        public ChkSettingsException(ResultCodes code) : this(code, string.Empty)
        {
        }

        public ChkSettingsException(string message) : this(ResultCodes.None, message)
        {
        }

        public ChkSettingsException(ResultCodes code, Exception ex) : this(code, string.Empty, ex)
        {
        }

        public ChkSettingsException(string message, Exception ex) : this(ResultCodes.None, message, ex)
        {
        }

        public ChkSettingsException(Exception ex) : this(ResultCodes.None, string.Empty, ex)
        {
        }
    }
}
