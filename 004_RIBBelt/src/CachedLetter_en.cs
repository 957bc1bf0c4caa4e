/*
 * ICachedReport component that returns a new Letter_en report each time the Crystal Reports cache
 * requests one. It reports itself cacheable, uses the default cache timeout and declines to share
 * database logon information; every setter is empty, so these values cannot be overridden.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.Serialization;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;
using CrystalDecisions.CrystalReports.Engine;
using ExportOptions = CrystalDecisions.Shared.ExportOptions;

namespace RIB_Belt
{
    [ToolboxBitmap(typeof(ExportOptions), "report.bmp")]
    public class CachedLetter_en : Component, ICachedReport
    {
        public CachedLetter_en()
        {
        }
        public virtual bool IsCacheable
        {
            get
            {
                return true;
            }
            set { }
        }

        public virtual bool ShareDBLogonInfo
        {
            get
            {
                return false;
            }
            set { }
        }

        /// <summary>
        /// Fixed to the library's default timeout constant; assignment has no effect.
        /// </summary>
        public virtual TimeSpan CacheTimeOut
        {
            get
            {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set { }
        }

        /// <summary>
        /// Constructs a new Letter_en for every request and copies this component's Site onto it.
        /// </summary>
        public virtual ReportDocument CreateReport()
        {
            Letter_en rpt = new Letter_en();
            rpt.Site = Site;
            return rpt;
        }

        public virtual string GetCustomizedCacheKey(RequestContext request)
        {
            string key = null;
            // The default is to let CR generate a cache key.
            return key;
        }

    }
}
