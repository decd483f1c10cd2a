namespace ProcessDirective.Properties
{
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")]
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

        public static Settings Default
        {
            get
            {
                return defaultInstance;
            }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("10, 10")]
        public global::System.Drawing.Point WorkInstructionsSaveView
        {
            get
            {
                return ((global::System.Drawing.Point)(this["WorkInstructionsSaveView"]));
            }
            set
            {
                this["WorkInstructionsSaveView"] = value;
            }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("10, 10")]
        public global::System.Drawing.Point ProgressView
        {
            get
            {
                return ((global::System.Drawing.Point)(this["ProgressView"]));
            }
            set
            {
                this["ProgressView"] = value;
            }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("10, 10")]
        public global::System.Drawing.Point QuoteDataReferenceForm
        {
            get
            {
                return ((global::System.Drawing.Point)(this["QuoteDataReferenceForm"]));
            }
            set
            {
                this["QuoteDataReferenceForm"] = value;
            }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("10, 10")]
        public global::System.Drawing.Point AddQuoteNoForm
        {
            get
            {
                return ((global::System.Drawing.Point)(this["AddQuoteNoForm"]));
            }
            set
            {
                this["AddQuoteNoForm"] = value;
            }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("10, 10")]
        public global::System.Drawing.Point RegisterMemoForm
        {
            get
            {
                return ((global::System.Drawing.Point)(this["RegisterMemoForm"]));
            }
            set
            {
                this["RegisterMemoForm"] = value;
            }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("10, 10")]
        public global::System.Drawing.Point SummaryRegisterView
        {
            get
            {
                return ((global::System.Drawing.Point)(this["SummaryRegisterView"]));
            }
            set
            {
                this["SummaryRegisterView"] = value;
            }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("10, 10")]
        public global::System.Drawing.Point SummaryView
        {
            get
            {
                return ((global::System.Drawing.Point)(this["SummaryView"]));
            }
            set
            {
                this["SummaryView"] = value;
            }
        }
    }
}
