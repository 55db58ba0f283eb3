/*
 * Reads and writes deduction master records, returning every outcome as a Result so that callers
 * branch on IsSuccess and Message instead of catching exceptions. Each method creates and disposes
 * its own ERPEntities context, so no state carries over between calls. Reads map DeductionMaster
 * rows to Deduction models, with the Deduction column becoming DeductionName and SortNo becoming
 * SortNumber. Removal only clears IsActive, and is refused while an active employee still has an
 * active mapping to the deduction. Saving treats Guid.Empty as a new record and any other ID as an
 * update, and first rejects a name used by a different active deduction.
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
    public class DeductionService : IDeductionService
    {
        /// <summary>
        /// GetDeductionList
        /// </summary>
        /// <returns></returns>
        public Result<List<Deduction>> GetDeductionList()
        {
            Result<List<Deduction>> _result = new Result<List<Deduction>>();
            try
            {
                // Starting from false means an exception thrown by the query leaves the result
                // failed.
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // Filters to active deductions and sorts by SortNo ascending; equal SortNo
                    // values have no fixed order. Nothing is fetched until ToList, which runs
                    // inside the using block.
                    var _deductionList = _context.DeductionMasters
                        .Where(d => d.IsActive == true)
                        .OrderBy(d => d.SortNo)
                        .Select(d => new Deduction
                        {
                            DeductionID = d.DeductionID,
                            DeductionName = d.Deduction,
                            IsConsider = d.IsConsider,
                            SortNumber = d.SortNo
                        });
                    _result.Data = _deductionList.ToList();
                }
                // Success does not depend on finding rows: no active deductions gives an empty
                // list with IsSuccess true.
                _result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                // The raw exception text is returned here, while delete, get and save return
                // GlobalMsg.ExceptionErrMsg.
                _result.Message = ex.Message;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// Delete Deduction By Id
        /// </summary>
        /// <param name="p_DeductionId"></param>
        /// <param name="p_UserId"></param>
        /// <returns></returns>
        public Result<bool> DeleteDeductionById(Guid p_DeductionId, Guid p_UserId)
        {
            // Data stays false on both refusals and on errors; only a saved soft delete sets it to
            // true.
            Result<bool> _result = new Result<bool>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    #region Check Reference exists
                    // A mapping blocks the delete only if the map row is active and its
                    // EmployeeMaster is active. For example, three maps that are all inactive give
                    // 0, so the delete proceeds.
                    var _employeeRefCount = _context.EmployeeDeductionMaps.Where(e => e.DeductionId == p_DeductionId && e.IsActive == true && e.EmployeeMaster.IsActive == true).Count();
                    #endregion
                    if (_employeeRefCount <= 0)
                    {
                        // IsActive is not checked, so an already removed deduction is found again
                        // and its modified fields are simply overwritten.
                        var _deductionDB = _context.DeductionMasters.Where(d => d.DeductionID == p_DeductionId).FirstOrDefault();
                        if (_deductionDB != null)
                        {
                            // The row remains in the table. It is hidden from GetDeductionList and
                            // from the name check in SaveDeduction, but GetDeductionById still
                            // returns it.
                            _deductionDB.IsActive = false;
                            _deductionDB.ModifiedDate = DateTime.Now;
                            _deductionDB.ModifiedBy = p_UserId;
                            _context.SaveChanges();
                            _result.IsSuccess = true;
                        }
                        else
                        {
                            _result.Message = GlobalMsg.NoRecordFoundMsg;
                        }
                    }
                    else
                    {
                        _result.Message = GlobalMsg.ReferenceExistMsg;
                    }
                }
                // Set after the using block, so Data turns true only once SaveChanges has
                // completed.
                if (_result.IsSuccess)
                {
                    _result.Data = true;
                }
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = GlobalMsg.ExceptionErrMsg;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// GetDeductionById
        /// </summary>
        /// <param name="p_DeductionId"></param>
        /// <returns></returns>
        public Result<Deduction> GetDeductionById(Guid p_DeductionId)
        {
            Result<Deduction> _result = new Result<Deduction>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // Matches on ID alone, including inactive rows.
                    var _deductionList = _context.DeductionMasters.Where(d => d.DeductionID == p_DeductionId)
                        .Select(d => new Deduction
                        {
                            DeductionID = d.DeductionID,
                            DeductionName = d.Deduction,
                            IsConsider = d.IsConsider,
                            SortNumber = d.SortNo
                        });
                    // Executes the query; a missing ID gives null and a NoRecordFoundMsg failure,
                    // not an exception.
                    var _deductionDetail = _deductionList.FirstOrDefault();
                    if (_deductionDetail != null)
                    {
                        _result.IsSuccess = true;
                        _result.Data = _deductionDetail;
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
                _result.Message = GlobalMsg.ExceptionErrMsg;
                _result.Exception = ex;
            }
            return _result;
        }

        /// <summary>
        /// SaveDeduction
        /// </summary>
        /// <param name="p_Deduction"></param>
        /// <param name="p_UserId"></param>
        /// <returns></returns>
        public Result<bool> SaveDeduction(Deduction p_Deduction, Guid p_UserId)
        {
            Result<bool> _result = new Result<bool>();
            try
            {
                _result.IsSuccess = false;
                using (var _context = new ERPEntities())
                {
                    // The duplicate check ignores the row being saved, so keeping the same name on
                    // an edit passes. A new item has Guid.Empty, which excludes nothing, so any
                    // active deduction with that name blocks the insert.
                    var _existDeduction = _context.DeductionMasters.Where(d => d.DeductionID != p_Deduction.DeductionID && d.Deduction == p_Deduction.DeductionName && d.IsActive == true).FirstOrDefault();
                    if (_existDeduction == null)
                    {
                        // Used as-is only for inserts; updates swap it for the tracked row loaded
                        // below.
                        DeductionMaster _deductionDB = new DeductionMaster();
                        if (p_Deduction.DeductionID == Guid.Empty)
                        {
                            // A fresh GUID is assigned here. CreatedBy and ModifiedDate are set on
                            // insert, but ModifiedBy is not.
                            _deductionDB.DeductionID = System.Guid.NewGuid();
                            _deductionDB.IsActive = true;
                            _deductionDB.CreatedDate = System.DateTime.Now;
                            _deductionDB.CreatedBy = p_UserId;
                            _deductionDB.ModifiedDate = System.DateTime.Now;
                        }
                        else
                        {
                            // Loading through the context makes the entity tracked, so SaveChanges
                            // writes the changes below without Add. If no row has the ID, the next
                            // line throws and the caller receives ExceptionErrMsg.
                            _deductionDB = _context.DeductionMasters.Where(d => d.DeductionID == p_Deduction.DeductionID).FirstOrDefault();
                            _deductionDB.ModifiedDate = System.DateTime.Now;
                            _deductionDB.ModifiedBy = p_UserId;
                        }
                        // Copied for both insert and update. IsActive is left as stored on update,
                        // so an inactive deduction stays inactive after editing.
                        _deductionDB.Deduction = p_Deduction.DeductionName;
                        _deductionDB.IsConsider = p_Deduction.IsConsider;
                        _deductionDB.SortNo = p_Deduction.SortNumber;

                        // Add only for the newly built entity; the loaded one is already tracked.
                        if (p_Deduction.DeductionID == Guid.Empty)
                        {
                            _context.DeductionMasters.Add(_deductionDB);
                        }
                        _context.SaveChanges();
                        _result.IsSuccess = true;
                        // For an insert, this string is the caller's only way to get the generated
                        // DeductionID.
                        _result.Id = Convert.ToString(_deductionDB.DeductionID);
                        _result.Data = true;
                    }
                    else
                    {
                        _result.IsSuccess = false;
                        _result.Data = false;
                        _result.Message = GlobalMsg.AlreadyExistMsg;
                    }
                } //END using _context
            }
            catch (Exception ex)
            {
                _result.IsSuccess = false;
                _result.Message = GlobalMsg.ExceptionErrMsg;
                _result.Exception = ex;
            }
            return _result;
        }
    }
}
