/*
 * Stores and lists license keys in LicenseKeyMasters, allowing at most one active key per email
 * address. SaveLicenseKey inserts the caller's key string as active and unused under a new row
 * GUID, refusing when an active row already has that email. LicenseKeyUsedById later sets IsUsed
 * on an active row found by that GUID. GetLicenseKeyList returns the email, key and used flag of
 * each active row. Each method uses its own context and reports failures through Result, with the
 * raw exception text in Message.
 */
using ERP.Common;
using ERP.Dal.Interface;
using ERP.Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace ERP.Dal.Implemention
{
    public class LicenseGenerateService : ILicenseGenerateService
    {
        /// <summary>
        /// GetLicenseKeyList
        /// </summary>
        /// <returns></returns>
        public Result<List<LicenseGenerateModel>> GetLicenseKeyList()
        {
            Result<List<LicenseGenerateModel>> _result = new Result<List<LicenseGenerateModel>>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // No ordering is applied. Only Email, Key and IsUsed are filled, so the row's
                    // LicenseKeyID is not in the returned models.
                    var _licenseKeyList = _context.LicenseKeyMasters.Where(x => x.IsActive == true)
                        .Select(s => new LicenseGenerateModel
                        {
                            Email = s.Email,
                            Key = s.KeyID,
                            IsUsed = s.IsUsed
                        });
                    _result.Data = _licenseKeyList.ToList();
                    // Set inside the using block, but only after ToList has run the query.
                    _result.IsSuccess = true;
                }
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = ex.Message;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// SaveLicenseKey
        /// </summary>
        /// <param name="p_LicenseGenerateModel"></param>
        /// <returns></returns>
        public Result<bool> SaveLicenseKey(LicenseGenerateModel p_LicenseGenerateModel, Guid p_UserId)
        {
            Result<bool> _result = new Result<bool>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // Uniqueness is by email among active rows only. The key string itself is not
                    // checked, so two different emails can store the same key.
                    var _existKeyList = _context.LicenseKeyMasters.Where(x => x.IsActive == true && x.Email == p_LicenseGenerateModel.Email).FirstOrDefault();
                    if (_existKeyList == null)
                    {
                        LicenseKeyMaster _licenseKeyMasterDB = new LicenseKeyMaster();
                        _licenseKeyMasterDB.Email = p_LicenseGenerateModel.Email;
                        // The key is stored exactly as supplied; this method generates only the
                        // row identifier on LicenseKeyID.
                        _licenseKeyMasterDB.KeyID = p_LicenseGenerateModel.Key;
                        _licenseKeyMasterDB.IsActive = true;
                        // New keys start unused; LicenseKeyUsedById is the method here that sets
                        // the flag to true.
                        _licenseKeyMasterDB.IsUsed = false;
                        _licenseKeyMasterDB.CreatedDate = DateTime.Now;
                        _licenseKeyMasterDB.CreatedBy = p_UserId;
                        _licenseKeyMasterDB.LicenseKeyID = Guid.NewGuid();

                        _context.LicenseKeyMasters.Add(_licenseKeyMasterDB);
                        _context.SaveChanges();
                        _result.IsSuccess = true;
                    }
                    else
                    {
                        // Data stays false and no row is written when the email already has an
                        // active key.
                        _result.Message = GlobalMsg.AlreadyExistKeyMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = ex.Message;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// LicenseKeyUsedById
        /// </summary>
        /// <param name="p_LicenseKeyId"></param>
        /// <returns></returns>
        public Result<bool> LicenseKeyUsedById(Guid p_LicenseKeyId)
        {
            Result<bool> _result = new Result<bool>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // Rows with IsActive false are not matched, so marking an inactive key gives
                    // NoRecordFoundMsg.
                    var _licenseKeyUpdate = _context.LicenseKeyMasters.Where(x => x.IsActive == true && x.LicenseKeyID == p_LicenseKeyId).FirstOrDefault();
                    if (_licenseKeyUpdate != null)
                    {
                        // IsUsed is not checked first, so marking a key that is already used
                        // succeeds again and leaves it true.
                        _licenseKeyUpdate.IsUsed = true;
                        _context.SaveChanges();
                        _result.IsSuccess = true;
                    }
                    else
                    {
                        _result.Message = GlobalMsg.NoRecordFoundMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = ex.Message;
                _result.Exception = ex;
            }
            return _result;
        }
    }
}
