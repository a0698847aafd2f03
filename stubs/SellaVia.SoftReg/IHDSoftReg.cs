// Stand-in for the vendor's licence check SellaVia.SoftReg (IHDSoftReg, SRFactory), which cannot be
// had. It always refuses: no key is ever accepted and the remaining term is 0.

using System;

namespace SellaVia.SoftReg
{
    /// <summary>Registration state of the product: request key, answer key and licence term.</summary>
    public interface IHDSoftReg
    {
        /// <summary>The authorisation code entered by the user.</summary>
        string Answerkey { get; set; }

        /// <summary>The code the user sends to obtain an authorisation code.</summary>
        string Requestkey { get; }

        /// <summary>Checks the current Answerkey.</summary>
        bool Check();

        /// <summary>Takes the key as Answerkey and checks it.</summary>
        bool Check(string answerKey);

        /// <summary>Checks the authorisation stored in the settings.</summary>
        bool CheckFromSettings();

        /// <summary>Stores the Answerkey in the settings.</summary>
        void Save();

        DateTime ExpirationDate { get; }

        /// <summary>Days left until ExpirationDate.</summary>
        int RemainingTerm { get; }

        /// <summary>True when the product is registered and within its term.</summary>
        bool IsOk { get; }

        /// <summary>True when request key and answer key match.</summary>
        bool IsKeysOk { get; }

        /// <summary>True for a time-limited demo licence.</summary>
        bool IsDemoVersion { get; }
    }

    /// <summary>Hands out the registration state.</summary>
    public static class SRFactory
    {
        /// <summary>The registration state of the product; the stand-in ignores both arguments and
        /// returns a state that refuses every key.</summary>
        public static IHDSoftReg SoftReg(string productId = "", string key = "")
        {
            return new RefusingSoftReg();
        }
    }

    /// <summary>A registration that accepts no key: nothing is stored, the term is 0 days and ends
    /// today, and there is no demo period either.</summary>
    internal sealed class RefusingSoftReg : IHDSoftReg
    {
        public string Answerkey { get; set; } = string.Empty;

        /// <summary>Empty: the stand-in issues no request key.</summary>
        public string Requestkey
        {
            get { return string.Empty; }
        }

        public bool Check()
        {
            return false;
        }

        public bool Check(string answerKey)
        {
            Answerkey = answerKey;
            return false;
        }

        public bool CheckFromSettings()
        {
            return false;
        }

        /// <summary>Stores nothing: no key was accepted.</summary>
        public void Save()
        {
        }

        public DateTime ExpirationDate
        {
            get { return DateTime.Today; }
        }

        public int RemainingTerm
        {
            get { return 0; }
        }

        public bool IsOk
        {
            get { return false; }
        }

        public bool IsKeysOk
        {
            get { return false; }
        }

        public bool IsDemoVersion
        {
            get { return false; }
        }
    }
}
