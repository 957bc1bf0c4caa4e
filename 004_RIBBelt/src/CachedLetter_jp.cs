/*
 * ICachedReport component that hands the Crystal Reports cache a new Letter_jp report on request.
 * It is declared cacheable with the default timeout and no shared database logon; empty setters
 * keep those answers constant.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;
using CrystalDecisions.CrystalReports.Engine;

namespace RIB_Belt
{
    [ToolboxBitmap(typeof(ExportOptions), "report.bmp")]
    public class CachedLetter_jp : Component, ICachedReport
    {
        public CachedLetter_jp()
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
        /// The library default timeout; setting another value does nothing.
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
        /// Returns a new Letter_jp each call, sited with this component's Site.
        /// </summary>
        public virtual ReportDocument CreateReport()
        {
            Letter_jp rpt = new Letter_jp();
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
