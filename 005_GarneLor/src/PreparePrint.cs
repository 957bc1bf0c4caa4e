/*
 * Holds a document's print settings (paper size, language, customer, title and document number) in
 * a single PreparePrintData value and renders them as log text. Every public property reads and
 * writes the matching field of that value, so the constructor's defaults and FromMenu's overrides
 * are stored there too. The log labels read paper size 1 as A4 and 2 as Letter, and language 1 as
 * Japanese and 2 as English.
 */
#pragma warning disable SA1300
namespace GarneLor
{
    using System.Text;
#pragma warning restore SA1300

    public class PreparePrint
    {
        /// <summary>
        /// 印刷用データ
        /// </summary>
        private PreparePrintData _PreparePrintData;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public PreparePrint()
        {
            // The defaults are paper size 1 and language 1, both set through the properties. The
            // empty strings keep the ToString calls in FlashLog_PreparePrintData from meeting null
            // unless a caller later assigns null.
            this.PaperSize = 1;
            this.Language = 1;
            this.PaperSizeNm = string.Empty;
            this.LanguageNm = string.Empty;
            this.Customer = string.Empty;
            this.Title = string.Empty;
            this.DocNumber = string.Empty;
        }

        /// <summary>
        /// Print settings that start from the menu's print language and paper size; codes other than
        /// "1" and "2" keep the defaults.
        /// </summary>
        public static PreparePrint FromMenu()
        {
            PreparePrint p = new PreparePrint();
            // Only the strings "1" and "2" reach Utils.ToInt, so the stored values stay within the
            // two codes the log labels describe.
            if (ClassLibrary.config.PrintLanguage == "1" || ClassLibrary.config.PrintLanguage == "2")
                p.Language = ClassLibrary.Utils.ToInt(ClassLibrary.config.PrintLanguage);
            if (ClassLibrary.config.PrintSize == "1" || ClassLibrary.config.PrintSize == "2")
                p.PaperSize = ClassLibrary.Utils.ToInt(ClassLibrary.config.PrintSize);
            return p;
        }


        public int PaperSize
        {
            // Each property has no storage of its own; it forwards to the field of the same name
            // in _PreparePrintData.
            get => this._PreparePrintData.PaperSize;

            set => this._PreparePrintData.PaperSize = value;
        }

        public int Language
        {
            get => this._PreparePrintData.Language;
            set => this._PreparePrintData.Language = value;
        }

        public string PaperSizeNm
        {
            get => this._PreparePrintData.PaperSizeNm;
            set => this._PreparePrintData.PaperSizeNm = value;
        }

        public string LanguageNm
        {
            get => this._PreparePrintData.LanguageNm;
            set => this._PreparePrintData.LanguageNm = value;
        }

        public string Customer
        {
            get => this._PreparePrintData.Customer;
            set => this._PreparePrintData.Customer = value;
        }

        public string Title
        {
            get => this._PreparePrintData.Title;
            set => this._PreparePrintData.Title = value;
        }

        public string DocNumber
        {
            get => this._PreparePrintData.DocNumber;
            set => this._PreparePrintData.DocNumber = value;
        }

        /// <summary>
        /// ログ出力処理
        /// </summary>
        public string FlashLog()
        {
            string SharpLogMsg;
            StringBuilder RetSb = new StringBuilder();
            SharpLogMsg = LogUtility.SharpLogMsg;
            {
                StringBuilder withBlock = RetSb;
                // Wraps the PreparePrintData dump between start and end marker lines.
                withBlock.Append("Class PreparePrint >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
                withBlock.Append(this.FlashLog_PreparePrintData());
                withBlock.Append("Class PreparePrint <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            }

            return RetSb.ToString();
        }

        /// <summary>
        /// PreparePrintData構造体のログを作成する
        /// </summary>
        public string FlashLog_PreparePrintData()
        {
            string SharpLogMsg;
            StringBuilder RetSb = new StringBuilder();
            SharpLogMsg = LogUtility.SharpLogMsg;
            PreparePrintData mSruct;
            {
                StringBuilder withBlock = RetSb;
                withBlock.Append("PreparePrintData >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
                // The settings are read into mSruct once, and each field is then written as a
                // labelled line.
                mSruct = this._PreparePrintData;
                // Fields are written in the order PaperSize, Language, Customer, Title, DocNumber,
                // each ending in CR LF.
                withBlock.Append("用紙サイズ(1:A4 2:Letter) PaperSize:").Append(mSruct.PaperSize.ToString()).Append("\r\n");
                withBlock.Append("言語(1:日本語 2:英語) Language:").Append(mSruct.Language.ToString()).Append("\r\n");
                withBlock.Append("提出先 Customer:").Append(mSruct.Customer.ToString()).Append("\r\n");
                withBlock.Append("資料No Title:").Append(mSruct.Title.ToString()).Append("\r\n");
                withBlock.Append("タイトル DocNumber:").Append(mSruct.DocNumber.ToString()).Append("\r\n");
                withBlock.Append("PreparePrintData <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            }

            return RetSb.ToString();
        }
    }
}
