/*
 * Lets the Crystal Reports cache build and hold the Japanese letter report. CreateReport returns a
 * new Letter_jp that shares this component's Site. Caching is reported as enabled with the shared
 * default timeout, database logon info is not shared, and no custom key is built.
 */
namespace GarneLor {
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using CrystalDecisions.CrystalReports.Engine;
    using CrystalDecisions.ReportSource;
    using CrystalDecisions.Shared;
    
    
    [ToolboxBitmapAttribute(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedLetter_jp : Component, ICachedReport {
        
        public CachedLetter_jp() {
        }
        
        public virtual bool IsCacheable {
            get {
                return true;
            }
            // The setter discards the value, so the getter's true cannot be switched off.
            set {
            }
        }
        
        public virtual bool ShareDBLogonInfo {
            get {
                return false;
            }
            set {
            }
        }
        
        public virtual System.TimeSpan CacheTimeOut {
            get {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {
            }
        }
        
        public virtual CrystalDecisions.CrystalReports.Engine.ReportDocument CreateReport() {
            Letter_jp rpt = new Letter_jp();
            rpt.Site = this.Site;
            return rpt;
        }
        
        public virtual string GetCustomizedCacheKey(CrystalDecisions.Shared.RequestContext request) {
            // The result is null every time, and the request argument is never read.
            string key = null;
            return key;
        }
    }
}
