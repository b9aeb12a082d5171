-- The rows the start and the jobs need: one organization and unit, its currency and country, an
-- administrator (persona security user, password, organization unit, group, access points),
-- the application parameters read at start, the subsystems and the codes the customer, order
-- and product jobs look up, and where the address-quality service and the reporting server of
-- the third-party interfaces listen (their stand-ins in stubs/ on this machine). The
-- administrator signs in as ADMIN with the password calnenix; its stored password is SHA-1 over
-- the user id and the password, as the authentication web service computes it.

INSERT INTO app_currency (currency_code, descr, currency_symbol, currency_precision, addoper) VALUES
  ('USD', 'US Dollar', '$', 2, 'ADMIN');
INSERT INTO app_exchange_rate (base_currency_code, currency_code, xrate, xrate_date, addoper) VALUES
  ('USD', 'USD', 1, DATE '2000-01-01', 'ADMIN');
INSERT INTO app_country (country_code, country_descr, active_flag, validate_state_flag, validate_postal_code_flag, currency_code, iso2_country_code, display_order, addoper) VALUES
  ('USA', 'United States', 'Y', 'N', 'N', 'USD', 'US', 1, 'ADMIN');
-- Canadian addresses go through the address-quality service.
INSERT INTO app_country (country_code, country_descr, active_flag, validate_state_flag, validate_postal_code_flag, iso2_country_code, display_order, address_interface, addoper) VALUES
  ('CAN', 'Canada', 'Y', 'N', 'N', 'CA', 2, 'UNIVERSAL_ADDRESS', 'ADMIN');

INSERT INTO app_organization (org_id, org_name, currency_code, default_country_code, fiscal_year_end, addoper) VALUES
  ('CALNENIX', 'CALNENIX Association', 'USD', 'USA', 12, 'ADMIN');
INSERT INTO app_org_unit (org_id, org_unit_id, org_unit_name, active_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'CALNENIX Association', 'Y', 'ADMIN');

INSERT INTO psm_user (user_id, user_name, description, active_flag, super_user_flag, locked_flag, network_account_flag, password_change_req_flag, addoper) VALUES
  ('ADMIN', 'Administrator', 'Administrator', 'Y', 'Y', 'N', 'N', 'N', 'ADMIN');
INSERT INTO psm_user_password (user_id, password) VALUES
  ('ADMIN', '\x314228bbc3013445199604d82b83017d2287b68e');
INSERT INTO psm_orgunit_member (user_id, org_id, org_unit_id, default_flag, addoper) VALUES
  ('ADMIN', 'CALNENIX', 'CALNENIX', 'Y', 'ADMIN');
INSERT INTO psm_group (group_id, group_name, group_description, active_flag, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'Administrators', 'Administrators', 'Y', 'CALNENIX', 'CALNENIX', 'ADMIN');
INSERT INTO psm_group_member (group_id, user_id, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'ADMIN', 'CALNENIX', 'CALNENIX', 'ADMIN');
INSERT INTO psm_accesspoint (accesspoint_code, accesspoint_descr, active_flag, administrative_flag, addoper) VALUES
  ('WEBSERVICE', 'Web service access', 'Y', 'N', 'ADMIN'),
  ('EDITBATCH', 'Edit batches', 'Y', 'N', 'ADMIN'),
  ('POSTBATCH', 'Post batches', 'Y', 'N', 'ADMIN');
INSERT INTO psm_accesspoint_permission (group_id, accesspoint_code, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'WEBSERVICE', 'CALNENIX', 'CALNENIX', 'ADMIN'),
  ('ADMIN', 'EDITBATCH', 'CALNENIX', 'CALNENIX', 'ADMIN'),
  ('ADMIN', 'POSTBATCH', 'CALNENIX', 'CALNENIX', 'ADMIN');

INSERT INTO app_parameter (subsystem, parameter_name, parameter_value, description, addoper) VALUES
  ('CUS', 'CUSTOMER_ID_LENGTH', '12', 'Length of a master customer id', 'ADMIN'),
  ('CUS', 'CUSTOMER_ID_PREFIX', '', 'Prefix of new master customer ids', 'ADMIN'),
  ('CUS', 'CHECKDUPLEMAIL', 'N', 'Check duplicate e-mail addresses', 'ADMIN'),
  ('CUS', 'ONLINE_DUP_CUST_CHECK', 'N', 'Check for duplicate customers on save', 'ADMIN'),
  ('CUS', 'USE_HOUSEHOLDING', 'N', 'Use households', 'ADMIN'),
  ('APP', 'ADRINTERFACEINDICATOR', 'N', 'Address validation interface installed', 'ADMIN'),
  ('APP', 'DEFAULT_MAX_QUERY_SIZE', '1000', 'Largest number of rows a query returns', 'ADMIN'),
  ('APP', 'MULTI_ORG_SWITCH', 'N', 'Switch between organizations', 'ADMIN'),
  ('APP', 'PASSWORD_EXPIRATION_PERIOD', '90', 'Days a password stays valid', 'ADMIN'),
  ('APP', 'GDPR_ENABLE', 'N', 'GDPR consent tracking', 'ADMIN'),
  ('ORD', 'ORDERVIEWMONTHLIMIT', '3', 'Months of orders shown', 'ADMIN');

INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('APP', 'Application', 'Y', 'N', 'N', 'ADMIN'),
  ('CUS', 'Customers', 'Y', 'N', 'N', 'ADMIN'),
  ('ORD', 'Orders', 'Y', 'Y', 'N', 'ADMIN'),
  ('FAR', 'Accounts Receivable', 'Y', 'Y', 'N', 'ADMIN'),
  ('INV', 'Inventory', 'Y', 'Y', 'Y', 'ADMIN'),
  ('MISC', 'Miscellaneous', 'Y', 'Y', 'Y', 'ADMIN');

INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('CUS', 'CUSTOMER_CLASS', 'Customer class', 'Y', 'Y', 'INDIV', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'Customer status', 'Y', 'Y', 'ACTIVE', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'Address type', 'Y', 'Y', 'HOME', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'Address status', 'Y', 'Y', 'GOOD', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'Order status', 'Y', 'Y', 'A', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'Order method', 'Y', 'Y', 'MAIL', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'Product status', 'Y', 'Y', 'A', 'ADMIN'),
  ('INV', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'STOCK', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MISC', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'MISC', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MISC', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN');

INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CUS', 'CUSTOMER_CLASS', 'INDIV', 'Individual', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_CLASS', 'COMPANY', 'Company', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'INACTIVE', 'Inactive', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'HOME', 'Home', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'WORK', 'Work', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'GOOD', 'Good', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'BAD', 'Bad', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'MAIL', 'Mail', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'WEB', 'Web', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'I', 'Inactive', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'PRODUCT_TYPE', 'STOCK', 'Stock item', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'PRODUCT_TYPE', 'MISC', 'Miscellaneous', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN');

INSERT INTO app_interface_parameter (org_id, org_unit_id, interface, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'UNIVERSAL_ADDRESS', 'HOST', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'UNIVERSAL_ADDRESS', 'PORT', '8771', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ADVANCE_DUP_MATCH', 'HOST', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ADVANCE_DUP_MATCH', 'PORT', '8771', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'BUSINESSOBJECTS', 'SERVER', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'BUSINESSOBJECTS', 'PORT', '8772', 'ADMIN');

-- Orders (tests/Areas/OrderTests): a customer who orders (and an inactive one), a handbook sold at
-- 25.00 and a workbook at 10.00 on rate LIST/STD, not on the web.
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, can_place_order_flag, customer_class_code, customer_status_code, addoper) VALUES
  ('ORDERCUST001', 0, 'CALNENIX', 'CALNENIX', 'I', 'Olive', 'Orders', 'Olive Orders', 'ORDERS OLIVE', 'Y', 'INDIV', 'ACTIVE', 'ADMIN'),
  ('ORDERCUST002', 0, 'CALNENIX', 'CALNENIX', 'I', 'Ivan', 'Inactive', 'Ivan Inactive', 'INACTIVE IVAN', 'Y', 'INDIV', 'INACTIVE', 'ADMIN');
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, valid_flag, addoper) VALUES
  (90001, 'CALNENIX', 'CALNENIX', 'BOOK', 'BOOK', 'Handbook', 'Members'' handbook', 'INV', 'STOCK', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN'),
  (90002, 'CALNENIX', 'CALNENIX', 'WORKBOOK', 'WORKBOOK', 'Workbook', 'Workbook to the handbook', 'INV', 'STOCK', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN');
INSERT INTO product_rate_code (product_id, rate_structure, rate_code, descr, sort_order, active_flag, ecommerce_flag, default_rate_flag, addoper) VALUES
  (90001, 'LIST', 'STD', 'Standard', 1, 'Y', 'N', 'Y', 'ADMIN'),
  (90002, 'LIST', 'STD', 'Standard', 1, 'Y', 'N', 'Y', 'ADMIN');
INSERT INTO product_pricing (product_id, rate_structure, rate_code, currency_code, price_begin_date, price, addoper) VALUES
  (90001, 'LIST', 'STD', 'USD', DATE '2000-01-01', 25, 'ADMIN'),
  (90002, 'LIST', 'STD', 'USD', DATE '2000-01-01', 10, 'ADMIN');
-- A customer status is active when its code's option 2 says ACTIVE.
UPDATE app_code SET option_2 = 'ACTIVE' WHERE subsystem = 'CUS' AND type = 'CUSTOMER_STATUS' AND code = 'ACTIVE';
INSERT INTO cus_address (cus_address_id, master_customer_id, sub_customer_id, address_1, city, state, postal_code, country_code, address_status_code, addoper) VALUES
  (90001, 'ORDERCUST001', 0, '1 Main St', 'Boston', 'MA', '02110', 'USA', 'GOOD', 'ADMIN');
INSERT INTO cus_address_detail (master_customer_id, sub_customer_id, cus_address_id, address_type_code, priority_seq, ship_to_flag, bill_to_flag, address_status_code, addoper) VALUES
  ('ORDERCUST001', 0, 90001, 'HOME', 0, 'Y', 'Y', 'GOOD', 'ADMIN');
-- Customer types (the record type): their address structures are looked up when addresses load.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('CUS', 'CUSTOMER_TYPE', 'Customer type', 'Y', 'Y', 'I', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CUS', 'CUSTOMER_TYPE', 'I', 'Individual', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_TYPE', 'C', 'Company', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- Order codes: the address types an order ships to, line types, the auto-pay method, the rate
-- structure and rate of the products, and the fulfil statuses of an unshipped and a pre-shipped line.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('ORD', 'ADDRESS_TYPE', 'Address type', 'Y', 'Y', 'HOME', 'ADMIN'),
  ('ORD', 'AUTO_PAY_METHOD', 'Auto-pay method', 'Y', 'Y', 'NONE', 'ADMIN'),
  ('ORD', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('INV', 'LINE_TYPE', 'Line type', 'Y', 'Y', 'IP', 'ADMIN'),
  ('INV', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('INV', 'RATE', 'Rate', 'Y', 'Y', 'STD', 'ADMIN');
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ORD', 'ADDRESS_TYPE', 'HOME', 'Home', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ADDRESS_TYPE', 'WORK', 'Work', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'AUTO_PAY_METHOD', 'NONE', 'None', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_TYPE', 'IP', 'Individual product', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_TYPE', 'PK', 'Package', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'N', 'Not shipped', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'P', 'Pre-shipped', 3, 'Y', 'Y', 'ADMIN');
INSERT INTO inv_product (product_id, inventoried_flag, allow_backorders_flag, addoper) VALUES
  (90001, 'N', 'N', 'ADMIN'),
  (90002, 'N', 'N', 'ADMIN');
INSERT INTO product_account (product_id, effective_begin_date, pay_priority, taxable_flag, ar_account, ppl_account, addoper) VALUES
  (90001, DATE '2000-01-01', 1, 'N', '1200', '4000', 'ADMIN'),
  (90002, DATE '2000-01-01', 1, 'N', '1200', '4000', 'ADMIN');
INSERT INTO product_revenue_distribution_master (product_id, effective_begin_date, linked_product_id, distribution_method_code, addoper) VALUES
  (90001, DATE '2000-01-01', 90001, 'PERCENT', 'ADMIN'),
  (90002, DATE '2000-01-01', 90002, 'PERCENT', 'ADMIN');
INSERT INTO product_revenue_distribution (product_id, effective_begin_date, revenue_account, linked_product_id, distribution_pct, priority, addoper) VALUES
  (90001, DATE '2000-01-01', '4000', 90001, 100, 1, 'ADMIN'),
  (90002, DATE '2000-01-01', '4000', 90002, 100, 1, 'ADMIN');
-- The workbook is sold only with the handbook.
INSERT INTO product_relation (product_id, related_product_id, relation_type_code, start_date, addoper) VALUES
  (90002, 90001, 'REQD', DATE '2000-01-01', 'ADMIN');
-- Invoices fall due on the organization's default credit terms (option 1: the days). The terms
-- and the salutation types a new customer gets are the customers' section's (g2) rows.
UPDATE app_organization SET default_credit_terms = 'NET30' WHERE org_id = 'CALNENIX';
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('CUS', 'CREDIT_TERMS', 'Credit terms', 'Y', 'Y', 'NET30', 'ADMIN'),
  ('CUS', 'CUS_SALUTATION', 'Salutation type', 'Y', 'Y', 'FORMAL', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CUS', 'CREDIT_TERMS', 'NET30', 'Net 30 days', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUS_SALUTATION', 'FORMAL', 'Formal', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUS_SALUTATION', 'INFORMAL', 'Informal', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUS_SALUTATION', 'FAMILY', 'Family', 3, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
UPDATE app_code SET option_1 = '30' WHERE subsystem = 'CUS' AND type = 'CREDIT_TERMS' AND code = 'NET30';
INSERT INTO rate_structure (org_id, org_unit_id, rate_structure, descr, sort_order, default_structure_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'List price', 1, 'Y', 'ADMIN');

-- The hotel reservation bridge (job 5): a conference whose registrants are bridged to the hotel
-- reservation system's event EVT1 (its stand-in listens on port 8773), and a registration of
-- the customer on order HOTEL1.
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, valid_flag, addoper) VALUES
  (90003, 'CALNENIX', 'CALNENIX', 'CONF', 'CONF', 'Conference', 'Annual conference', 'MTG', 'M', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN');
INSERT INTO mtg_product (product_id, enable_hotel_reservation_flag, hotel_reservation_event_id, registrant_type_source, addoper) VALUES
  (90003, 'Y', 'EVT1', 'ProductCode', 'ADMIN');
INSERT INTO order_master (order_no, order_date, org_id, org_unit_id, bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_status_code, currency_code, addoper) VALUES
  ('HOTEL1', DATE '2020-01-01', 'CALNENIX', 'CALNENIX', 'ORDERCUST001', 0, 'ORDERCUST001', 0, 90001, 'HOME', 'A', 'USD', 'ADMIN');
INSERT INTO order_detail (order_no, order_line_no, order_date, product_id, org_id, org_unit_id, parent_product, product_code, subsystem, product_type_code, line_status_code, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_qty, currency_code, addoper) VALUES
  ('HOTEL1', 1, DATE '2020-01-01', 90003, 'CALNENIX', 'CALNENIX', 'CONF', 'CONF', 'MTG', 'M', 'A', 'ORDERCUST001', 0, 90001, 'HOME', 1, 'USD', 'ADMIN');
INSERT INTO app_interface_parameter (org_id, org_unit_id, interface, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'PASSKEY', 'HOST_SERVER_TYPE', 'TEST', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'PASSKEY', 'TEST_HOST_URL', 'http://localhost:8773/', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'PASSKEY', 'PARTNER_ID', 'CALNENIX', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'PASSKEY', 'VERSION', '1', 'ADMIN');

-- Two database routines an order calls, as functions (for the lead: they belong beside the other
-- procedures at the end of db/schema.sql).
-- The rate structures a bill-to and ship-to customer qualify for on a date, best first: those a
-- rate structure default names the customer for (qualified as BILL or SHIP), and the
-- organization unit's default structures (as SHIP).
CREATE FUNCTION udf_GetQualifiedRateStructures(ip_org_id citext, ip_org_unit_id citext, ip_bill_master_customer_id citext, ip_bill_sub_customer_id integer,
  ip_ship_master_customer_id citext, ip_ship_sub_customer_id integer, ip_effective_date timestamp, ip_member_parent_product citext, ip_member_product_code citext)
RETURNS TABLE (RATE_STRUCTURE citext, SORT_ORDER integer, QUALIFICATION_MODE citext) LANGUAGE sql STABLE AS $$
  SELECT s.rate_structure, s.sort_order, CASE WHEN d.master_customer_id = $3 AND d.sub_customer_id = $4 THEN 'BILL' ELSE 'SHIP' END::citext
  FROM rate_structure s JOIN rate_structure_default d ON d.org_id = s.org_id AND d.org_unit_id = s.org_unit_id AND d.rate_structure = s.rate_structure
  WHERE s.org_id = $1 AND s.org_unit_id = $2 AND d.active_flag = 'Y'
    AND ((d.master_customer_id = $3 AND d.sub_customer_id = $4) OR (d.master_customer_id = $5 AND d.sub_customer_id = $6))
  UNION
  SELECT s.rate_structure, s.sort_order, 'SHIP' FROM rate_structure s
  WHERE s.org_id = $1 AND s.org_unit_id = $2 AND s.default_structure_flag = 'Y'
$$;
-- The sales transactions of an order (or of one line): each invoiced line without a sales
-- transaction (type 4) for its invoice gets one for its total, on the batch and batch date given
-- (today without a batch).
CREATE FUNCTION usp_CallSalesTransaction(ip_order_no citext, ip_order_line_no integer, ip_batch citext, ip_batch_date timestamp, ip_deposit citext,
  ip_application citext, ip_user citext, ip_difference numeric, ip_original_invoice_no citext, ip_is_on_transfer citext, ip_return_to_inventory citext)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO far_txn (far_txn_no, order_no, order_line_no, product_id, subsystem, batch, application, org_id, org_unit_id, invoice_no, invoice_date,
    bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, txn_date, actual_currency_code, actual_amount,
    base_amount, xrate, xrate_date, posted_flag, addoper, txn_type_code)
  SELECT (SELECT NewId FROM GetNextID('FAR_TXN', 'FAR_TXN_NO', $7)), d.order_no, d.order_line_no, d.product_id, d.subsystem, $3, $6, d.org_id, d.org_unit_id,
    d.invoice_no, d.invoice_date, m.bill_master_customer_id, m.bill_sub_customer_id, COALESCE(d.ship_master_customer_id, m.ship_master_customer_id),
    COALESCE(d.ship_sub_customer_id, m.ship_sub_customer_id), COALESCE($4, CURRENT_DATE), d.currency_code, d.actual_total_amount, d.base_total_amount,
    d.xrate, d.xrate_date, 'N', $7, '4'
  FROM order_detail d JOIN order_master m ON m.order_no = d.order_no
  WHERE d.order_no = $1 AND ($2 IS NULL OR d.order_line_no = $2) AND COALESCE(d.invoice_no, '') <> ''
    AND NOT EXISTS (SELECT 1 FROM far_txn t WHERE t.order_no = d.order_no AND t.order_line_no = d.order_line_no AND t.invoice_no = d.invoice_no AND t.txn_type_code = '4')
$$;
