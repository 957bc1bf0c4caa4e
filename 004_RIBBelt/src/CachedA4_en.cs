/*
 * ICachedReport component that gives the Crystal Reports cache a new A4_en report on each request.
 * It declares the report cacheable, uses the default cache timeout and does not share database
 * logon information; the setters are empty, so these answers are fixed.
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
    public class CachedA4_en : Component, ICachedReport
    {
        public CachedA4_en()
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
        /// Returns the library's default timeout constant; assigned values are discarded.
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
        /// Creates a fresh A4_en on every call and passes on this component's Site to the new
        /// report before returning it.
        /// </summary>
        public virtual ReportDocument CreateReport()
        {
            A4_en rpt = new A4_en();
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
